Imports TwiPonBoxFW

''' <summary>
''' Posting window, shown while the timeline window and its refresh timer are both off.
''' </summary>
Public Class frm_tweet

    ' *******************************************************
    ' 投稿ボタン：txt_tweet の文を投稿して閉じる
    ' *******************************************************
    Private Sub btn_post_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_post.Click
        Try
            HttpUtil.OAuth_UpdateTweet(Me.txt_tweet.Text)
            Me.Close()
        Catch ex As System.Exception
            ' 投稿に失敗したときは画面を開いたままにする
            MsgBox(ex.ToString)
        End Try
    End Sub

    ' 投稿してもしなくても、閉じたらタイムライン画面とタイマーを戻す
    Private Sub frm_tweet_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed also runs after the Close that follows a good post, so every way of closing
        ' re-enables both here.
        Form3.Enabled = True
        Form3.Timer1.Enabled = True
    End Sub
End Class
