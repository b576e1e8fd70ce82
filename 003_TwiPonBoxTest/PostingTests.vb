Imports System.Reflection
Imports TwiPonBox

''' <summary>
''' In the "program" collection, these tests run one at a time and share the local server that the
''' collection fixture starts once.
''' </summary>
<Collection("program")>
Public Class PostingTests

    ' Presses a key in the timeline window.
    Private Shared Sub Press(f3 As Form3, key As Keys)
        ' OnKeyDown is protected, so reflection calls it as if the key reached the window; F4
        ' opens the posting window.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f3, {New KeyEventArgs(key)})
    End Sub

    ' Posts what the posting window holds and checks that the timeline window is back.
    Private Shared Sub Post(f3 As Form3, fw As frm_tweet)
        Assert.True(fw.Visible)
        ' While the posting window is open, both the timeline window and its refresh timer must be
        ' off.
        Assert.False(f3.Enabled Or f3.Timer1.Enabled)
        fw.btn_post.PerformClick()
        ' A good post closes the window, and a closed default form is disposed.
        Assert.True(fw.IsDisposed)
        Assert.True(f3.Enabled And f3.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub TweetPostsTheTypedTextWhichHeadsTheNextFetch()
        Run(Sub()
                Dim f3 = Start()
                Press(f3, Keys.F4)
                Dim fw = Forms.frm_tweet
                Dim text = "tweet " & Guid.NewGuid.ToString
                fw.txt_tweet.Text = text
                Post(f3, fw)
                ' DispProc fetches again, so the new post becomes the newest row.
                f3.DispProc()
                ' text_02 holds the bare post text, while the text column adds the name, time and
                ' source.
                Assert.Equal(text, f3.DT_Twit.Rows(0)("text_02"))
                Assert.Empty(Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub ReplyAndRetweetStartFromTheChosenPost()
        Run(Sub()
                Dim f3 = Start()
                Dim grid = f3.DataGridView1
                ' Row 1 is chosen, so a reply that just took the first row would fail.
                grid.CurrentCell = grid.Rows(1).Cells("text")
                Dim name As String = grid.Rows(1).Cells("user_screen_name").Value
                Dim text As String = grid.Rows(1).Cells("text_02").Value

                f3.返信ToolStripMenuItem.PerformClick()
                Dim fw = Forms.frm_tweet
                Assert.Equal(name & " さんに返信します。", fw.lbl_title.Text)
                Assert.Equal("@" & name & " ", fw.txt_tweet.Text)
                fw.txt_tweet.Text &= "reply"
                Post(f3, fw)
                ' Served()(0) is the newest post the server now returns, the one just sent.
                Assert.Equal("@" & name & " reply", Served()(0)("text"))

                f3.btn_RT.PerformClick()
                fw = Forms.frm_tweet
                ' A retweet quotes the chosen post's bare text after "RT @name: " and ends in a
                ' space for the user to go on typing.
                Assert.Equal("RT @" & name & ": " & text & " ", fw.txt_tweet.Text)
                Post(f3, fw)
                Assert.Equal("RT @" & name & ": " & text & " ", Served()(0)("text"))
                Assert.Empty(Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub AFailedPostKeepsTheWindowAndClosingItGivesTheTimelineBack()
        Run(Sub()
                Dim f3 = Start()
                f3.btn_tweet.PerformClick()
                Dim fw = Forms.frm_tweet
                fw.btn_post.PerformClick()
                ' Posting with no text typed fails; the only message box shows an error that
                ' contains 403.
                Assert.Single(Boxes)
                Assert.Contains("403", Boxes(0))
                Assert.True(fw.Visible)
                Assert.False(f3.Enabled)
                fw.Close()
                Assert.True(f3.Enabled And f3.Timer1.Enabled)
            End Sub)
    End Sub
End Class
