<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_tweet
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_title = New System.Windows.Forms.Label
        Me.txt_tweet = New System.Windows.Forms.TextBox
        Me.btn_post = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbl_title
        '
        Me.lbl_title.AutoSize = True
        Me.lbl_title.Location = New System.Drawing.Point(12, 9)
        Me.lbl_title.Name = "lbl_title"
        Me.lbl_title.Size = New System.Drawing.Size(0, 12)
        Me.lbl_title.TabIndex = 0
        Me.lbl_title.Text = "いまなにしてる？"
        '
        'txt_tweet
        '
        Me.txt_tweet.Location = New System.Drawing.Point(12, 28)
        Me.txt_tweet.Multiline = True
        Me.txt_tweet.Name = "txt_tweet"
        Me.txt_tweet.Size = New System.Drawing.Size(368, 60)
        Me.txt_tweet.TabIndex = 1
        '
        'btn_post
        '
        Me.btn_post.Location = New System.Drawing.Point(305, 94)
        Me.btn_post.Name = "btn_post"
        Me.btn_post.Size = New System.Drawing.Size(75, 23)
        Me.btn_post.TabIndex = 2
        Me.btn_post.Text = "つぶやく"
        Me.btn_post.UseVisualStyleBackColor = True
        '
        'frm_tweet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 126)
        Me.Controls.Add(Me.btn_post)
        Me.Controls.Add(Me.txt_tweet)
        Me.Controls.Add(Me.lbl_title)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_tweet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TwiPonBox"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_title As System.Windows.Forms.Label
    Friend WithEvents txt_tweet As System.Windows.Forms.TextBox
    Friend WithEvents btn_post As System.Windows.Forms.Button
End Class
