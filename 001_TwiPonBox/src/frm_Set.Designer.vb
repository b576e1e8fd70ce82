<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Set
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txt_pass = New System.Windows.Forms.TextBox
        Me.txt_user = New System.Windows.Forms.TextBox
        Me.lbl_pass = New System.Windows.Forms.Label
        Me.lbl_usr = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.RadioSound_wave = New System.Windows.Forms.RadioButton
        Me.RadioSound_Beep = New System.Windows.Forms.RadioButton
        Me.RadioSound_No = New System.Windows.Forms.RadioButton
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.check_noti = New System.Windows.Forms.CheckBox
        Me.lbl_font_dmy = New System.Windows.Forms.Label
        Me.btn_Font = New System.Windows.Forms.Button
        Me.pnl_ForeColor = New System.Windows.Forms.Panel
        Me.pnl_Color = New System.Windows.Forms.Panel
        Me.btn_ForeColor = New System.Windows.Forms.Button
        Me.btn_Color = New System.Windows.Forms.Button
        Me.btn_font_init = New System.Windows.Forms.Button
        Me.txt_font_rHeight = New System.Windows.Forms.TextBox
        Me.lbl_font_row_height = New System.Windows.Forms.Label
        Me.txt_font_size = New System.Windows.Forms.TextBox
        Me.lbl_font_font = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.check_log = New System.Windows.Forms.CheckBox
        Me.btn_ok = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.check_AutoW = New System.Windows.Forms.CheckBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(13, 15)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(268, 264)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txt_pass)
        Me.TabPage1.Controls.Add(Me.txt_user)
        Me.TabPage1.Controls.Add(Me.lbl_pass)
        Me.TabPage1.Controls.Add(Me.lbl_usr)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(259, 186)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "アカウント"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txt_pass
        '
        Me.txt_pass.Location = New System.Drawing.Point(86, 102)
        Me.txt_pass.Name = "txt_pass"
        Me.txt_pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_pass.Size = New System.Drawing.Size(150, 19)
        Me.txt_pass.TabIndex = 3
        '
        'txt_user
        '
        Me.txt_user.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt_user.Location = New System.Drawing.Point(86, 46)
        Me.txt_user.Name = "txt_user"
        Me.txt_user.Size = New System.Drawing.Size(150, 19)
        Me.txt_user.TabIndex = 2
        '
        'lbl_pass
        '
        Me.lbl_pass.AutoSize = True
        Me.lbl_pass.Location = New System.Drawing.Point(16, 102)
        Me.lbl_pass.Name = "lbl_pass"
        Me.lbl_pass.Size = New System.Drawing.Size(0, 12)
        Me.lbl_pass.TabIndex = 1
        '
        'lbl_usr
        '
        Me.lbl_usr.AutoSize = True
        Me.lbl_usr.Location = New System.Drawing.Point(42, 46)
        Me.lbl_usr.Name = "lbl_usr"
        Me.lbl_usr.Size = New System.Drawing.Size(0, 12)
        Me.lbl_usr.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.ComboBox1)
        Me.TabPage3.Controls.Add(Me.RadioSound_wave)
        Me.TabPage3.Controls.Add(Me.RadioSound_Beep)
        Me.TabPage3.Controls.Add(Me.RadioSound_No)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(259, 186)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "着信音"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(65, 133)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 20)
        Me.ComboBox1.TabIndex = 3
        '
        'RadioSound_wave
        '
        Me.RadioSound_wave.AutoSize = True
        Me.RadioSound_wave.Location = New System.Drawing.Point(47, 105)
        Me.RadioSound_wave.Name = "RadioSound_wave"
        Me.RadioSound_wave.Size = New System.Drawing.Size(79, 16)
        Me.RadioSound_wave.TabIndex = 2
        Me.RadioSound_wave.Text = "WAVE形式"
        Me.RadioSound_wave.UseVisualStyleBackColor = True
        '
        'RadioSound_Beep
        '
        Me.RadioSound_Beep.AutoSize = True
        Me.RadioSound_Beep.Location = New System.Drawing.Point(47, 63)
        Me.RadioSound_Beep.Name = "RadioSound_Beep"
        Me.RadioSound_Beep.Size = New System.Drawing.Size(62, 16)
        Me.RadioSound_Beep.TabIndex = 1
        Me.RadioSound_Beep.Text = "ビープ音"
        Me.RadioSound_Beep.UseVisualStyleBackColor = True
        '
        'RadioSound_No
        '
        Me.RadioSound_No.AutoSize = True
        Me.RadioSound_No.Checked = True
        Me.RadioSound_No.Location = New System.Drawing.Point(47, 26)
        Me.RadioSound_No.Name = "RadioSound_No"
        Me.RadioSound_No.Size = New System.Drawing.Size(42, 16)
        Me.RadioSound_No.TabIndex = 0
        Me.RadioSound_No.TabStop = True
        Me.RadioSound_No.Text = "なし"
        Me.RadioSound_No.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.check_AutoW)
        Me.TabPage4.Controls.Add(Me.check_noti)
        Me.TabPage4.Controls.Add(Me.lbl_font_dmy)
        Me.TabPage4.Controls.Add(Me.btn_Font)
        Me.TabPage4.Controls.Add(Me.pnl_ForeColor)
        Me.TabPage4.Controls.Add(Me.pnl_Color)
        Me.TabPage4.Controls.Add(Me.btn_ForeColor)
        Me.TabPage4.Controls.Add(Me.btn_Color)
        Me.TabPage4.Controls.Add(Me.btn_font_init)
        Me.TabPage4.Controls.Add(Me.txt_font_rHeight)
        Me.TabPage4.Controls.Add(Me.lbl_font_row_height)
        Me.TabPage4.Controls.Add(Me.txt_font_size)
        Me.TabPage4.Controls.Add(Me.lbl_font_font)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(260, 238)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "表示"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'check_noti
        '
        Me.check_noti.AutoSize = True
        Me.check_noti.Location = New System.Drawing.Point(20, 153)
        Me.check_noti.Name = "check_noti"
        Me.check_noti.Size = New System.Drawing.Size(96, 16)
        Me.check_noti.TabIndex = 12
        Me.check_noti.Text = "バルーンを表示"
        Me.check_noti.UseVisualStyleBackColor = True
        '
        'lbl_font_dmy
        '
        Me.lbl_font_dmy.AutoSize = True
        Me.lbl_font_dmy.Location = New System.Drawing.Point(161, 16)
        Me.lbl_font_dmy.Name = "lbl_font_dmy"
        Me.lbl_font_dmy.Size = New System.Drawing.Size(53, 12)
        Me.lbl_font_dmy.TabIndex = 10
        Me.lbl_font_dmy.Text = "Font_dmy"
        Me.lbl_font_dmy.Visible = False
        '
        'btn_Font
        '
        Me.btn_Font.Location = New System.Drawing.Point(80, 12)
        Me.btn_Font.Name = "btn_Font"
        Me.btn_Font.Size = New System.Drawing.Size(60, 23)
        Me.btn_Font.TabIndex = 9
        Me.btn_Font.Text = "フォント"
        Me.btn_Font.UseVisualStyleBackColor = True
        '
        'pnl_ForeColor
        '
        Me.pnl_ForeColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_ForeColor.Location = New System.Drawing.Point(20, 107)
        Me.pnl_ForeColor.Name = "pnl_ForeColor"
        Me.pnl_ForeColor.Size = New System.Drawing.Size(50, 25)
        Me.pnl_ForeColor.TabIndex = 8
        '
        'pnl_Color
        '
        Me.pnl_Color.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Color.Location = New System.Drawing.Point(20, 75)
        Me.pnl_Color.Name = "pnl_Color"
        Me.pnl_Color.Size = New System.Drawing.Size(50, 25)
        Me.pnl_Color.TabIndex = 7
        '
        'btn_ForeColor
        '
        Me.btn_ForeColor.Location = New System.Drawing.Point(80, 107)
        Me.btn_ForeColor.Name = "btn_ForeColor"
        Me.btn_ForeColor.Size = New System.Drawing.Size(60, 23)
        Me.btn_ForeColor.TabIndex = 6
        Me.btn_ForeColor.Text = "文字色"
        Me.btn_ForeColor.UseVisualStyleBackColor = True
        '
        'btn_Color
        '
        Me.btn_Color.Location = New System.Drawing.Point(80, 76)
        Me.btn_Color.Name = "btn_Color"
        Me.btn_Color.Size = New System.Drawing.Size(60, 23)
        Me.btn_Color.TabIndex = 5
        Me.btn_Color.Text = "背景色"
        Me.btn_Color.UseVisualStyleBackColor = True
        '
        'btn_font_init
        '
        Me.btn_font_init.Location = New System.Drawing.Point(151, 153)
        Me.btn_font_init.Name = "btn_font_init"
        Me.btn_font_init.Size = New System.Drawing.Size(100, 23)
        Me.btn_font_init.TabIndex = 4
        Me.btn_font_init.Text = "初期値に戻す"
        Me.btn_font_init.UseVisualStyleBackColor = True
        '
        'txt_font_rHeight
        '
        Me.txt_font_rHeight.BackColor = System.Drawing.Color.Gray
        Me.txt_font_rHeight.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt_font_rHeight.Location = New System.Drawing.Point(80, 45)
        Me.txt_font_rHeight.MaxLength = 3
        Me.txt_font_rHeight.Name = "txt_font_rHeight"
        Me.txt_font_rHeight.Size = New System.Drawing.Size(50, 19)
        Me.txt_font_rHeight.TabIndex = 3
        Me.txt_font_rHeight.Visible = False
        '
        'lbl_font_row_height
        '
        Me.lbl_font_row_height.AutoSize = True
        Me.lbl_font_row_height.Location = New System.Drawing.Point(20, 47)
        Me.lbl_font_row_height.Name = "lbl_font_row_height"
        Me.lbl_font_row_height.Size = New System.Drawing.Size(43, 12)
        Me.lbl_font_row_height.TabIndex = 2
        Me.lbl_font_row_height.Text = "行高さ："
        Me.lbl_font_row_height.Visible = False
        '
        'txt_font_size
        '
        Me.txt_font_size.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_font_size.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt_font_size.Location = New System.Drawing.Point(230, 14)
        Me.txt_font_size.MaxLength = 2
        Me.txt_font_size.Name = "txt_font_size"
        Me.txt_font_size.Size = New System.Drawing.Size(18, 19)
        Me.txt_font_size.TabIndex = 1
        Me.txt_font_size.Visible = False
        '
        'lbl_font_font
        '
        Me.lbl_font_font.AutoSize = True
        Me.lbl_font_font.Location = New System.Drawing.Point(20, 17)
        Me.lbl_font_font.Name = "lbl_font_font"
        Me.lbl_font_font.Size = New System.Drawing.Size(44, 12)
        Me.lbl_font_font.TabIndex = 0
        Me.lbl_font_font.Text = "フォント："
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.check_log)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(259, 186)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "その他"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'check_log
        '
        Me.check_log.AutoSize = True
        Me.check_log.Location = New System.Drawing.Point(36, 24)
        Me.check_log.Name = "check_log"
        Me.check_log.Size = New System.Drawing.Size(75, 16)
        Me.check_log.TabIndex = 0
        Me.check_log.Text = "ログを出力"
        Me.check_log.UseVisualStyleBackColor = True
        '
        'btn_ok
        '
        Me.btn_ok.Location = New System.Drawing.Point(111, 285)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 1
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(203, 285)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 2
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'check_AutoW
        '
        Me.check_AutoW.AutoSize = True
        Me.check_AutoW.Location = New System.Drawing.Point(20, 175)
        Me.check_AutoW.Name = "check_AutoW"
        Me.check_AutoW.Size = New System.Drawing.Size(112, 16)
        Me.check_AutoW.TabIndex = 13
        Me.check_AutoW.Text = "セル高さ自動調査"
        Me.check_AutoW.UseVisualStyleBackColor = True
        '
        'frm_Set
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(293, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.TabControl1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Set"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm_Set"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents RadioSound_wave As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSound_Beep As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSound_No As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents check_log As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txt_pass As System.Windows.Forms.TextBox
    Friend WithEvents txt_user As System.Windows.Forms.TextBox
    Friend WithEvents lbl_pass As System.Windows.Forms.Label
    Friend WithEvents lbl_usr As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents lbl_font_font As System.Windows.Forms.Label
    Friend WithEvents txt_font_size As System.Windows.Forms.TextBox
    Friend WithEvents txt_font_rHeight As System.Windows.Forms.TextBox
    Friend WithEvents lbl_font_row_height As System.Windows.Forms.Label
    Friend WithEvents btn_font_init As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btn_Color As System.Windows.Forms.Button
    Friend WithEvents btn_ForeColor As System.Windows.Forms.Button
    Friend WithEvents pnl_Color As System.Windows.Forms.Panel
    Friend WithEvents pnl_ForeColor As System.Windows.Forms.Panel
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents btn_Font As System.Windows.Forms.Button
    Friend WithEvents lbl_font_dmy As System.Windows.Forms.Label
    Friend WithEvents check_noti As System.Windows.Forms.CheckBox
    Friend WithEvents check_AutoW As System.Windows.Forms.CheckBox
End Class
