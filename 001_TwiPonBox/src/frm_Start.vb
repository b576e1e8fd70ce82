Public Class frm_Start

    ' *******************************************************
    ' 表示時の処理：タイムラインを取得し、メイン画面を開く
    ' *******************************************************
    Private Sub frm_Start_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Me.Refresh()
            frm_Main.ReadTweet()
            Form3.Show()
            Me.Close()
        Catch ex As System.Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
