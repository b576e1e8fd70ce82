''' <summary>
''' Startup window that, once shown, fetches the timeline, opens the timeline window and closes
''' itself, showing any error in a message box.
''' </summary>
Public Class frm_Start

    ' *******************************************************
    ' 表示時の処理：表示を終えてからタイムラインを取得する
    ' *******************************************************
    Private Sub frm_Start_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' BeginInvoke lets Shown finish painting before the fetch starts.
        Me.BeginInvoke(New MethodInvoker(AddressOf StartProc))
    End Sub

    ' タイムラインを取得し、メイン画面を開いて閉じる
    Private Sub StartProc()
        Try
            frm_Main.ReadTweet()
            Form3.Show()
            Me.Close()
        Catch ex As System.Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
