Imports System.Reflection
Imports TwiPonBox
Imports TwiPonBoxFW
Imports TwiPonBoxFW.Type

''' <summary>
''' In the "program" collection, so these tests run one after another against the same local server.
''' </summary>
<Collection("program")>
Public Class TimelineTests

    ' Lets Timer1 tick, as it does every NUM_NEXT_INTERNAL seconds, until done.
    Private Shared Sub Tick(f3 As Form3, done As Func(Of Boolean))
        ' Cleared first, so done can wait for the status text that a tick writes.
        f3.ToolStripStatusLabel1.Text = ""
        ' 50 ms in place of the configured interval makes the ticks come quickly.
        f3.Timer1.Interval = 50
        f3.Timer1.Enabled = True
        Assert.True(Pump(done))
        ' Stopped again, so the later steps run with no tick in between.
        f3.Timer1.Enabled = False
    End Sub

    Private Shared Function LogFile(key As String) As String
        ' The log settings are date format strings; today's file name comes from filling them with
        ' Date.Now.
        Return String.Format(ConfigurationManager.AppSettings(key), Date.Now)
    End Function

    <Fact>
    Public Sub StartShowsTheTimelineNewestFirstWithIcons()
        Run(Sub()
                Dim f3 = Start()
                Dim posts = Served()
                Dim grid = f3.DataGridView1
                ' One grid row per post the server returns.
                Assert.Equal(posts.Length, grid.Rows.Count)
                Dim newest = posts(0)
                Dim text As String = grid.Rows(0).Cells("text").Value
                ' The text cell joins screen name, ": ", post text, a line break, ● and the
                ' display name, then time and source.
                Assert.StartsWith(newest("user")("screen_name") & ": " & newest("text") & vbCrLf & "●" & newest("user")("name") & ", ", text)
                Assert.Matches(", \d\d/\d\d \d\d:\d\d, from \S", text)
                For i As Integer = 1 To grid.Rows.Count - 1
                    ' Ids fall strictly from top to bottom: newest first.
                    Assert.True(CLng(grid.Rows(i - 1).Cells("id").Value) > CLng(grid.Rows(i).Cells("id").Value))
                    ' Each row after the first holds a loaded icon bitmap.
                    Assert.IsType(Of Bitmap)(grid.Rows(i).Cells("image").Value)
                Next
                ' The window title ends in the user name from the settings.
                Assert.Equal("TwiPonBox :tester", f3.Text)
                Assert.Empty(Boxes)
            End Sub)
        ' A settings file with a colour part or the font size left empty shows the timeline too.
        Run(Sub()
                ' Empty colour parts or an empty font size must not stop startup or bring up a
                ' message.
                Dim f3 = Start(New TwiPonAppClass With {.user_name = "tester", .font_BackColor_G = "", .font_ForeColor_B = "", .font_Size = ""})
                Assert.Equal(Served().Length, f3.DataGridView1.Rows.Count)
                Assert.Empty(Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub EachTickAddsAndCountsOnlyNewPostsWithSoundAndBalloon()
        Run(Sub()
                ' A real wave file is needed because PlaySound loads the file before playing it.
                WriteWav("a.wav")
                ' sound "2" picks the wave file; log_opt "1" turns the log files on.
                Dim f3 = Start(New TwiPonAppClass With {.user_name = "tester", .sound = "2", .sound_fnm = "a.wav", .log_opt = "1"})
                Dim rows = f3.DT_Twit.Rows.Count
                Dim status = f3.ToolStripStatusLabel1

                ' Nothing new: the same rows, and the status line tells only the time.
                Tick(f3, Function() status.Text <> "")
                Assert.Equal(rows, f3.DT_Twit.Rows.Count)
                Assert.Matches("^Last Update: \d\d/\d\d \d\d:\d\d$", status.Text)

                ' Two new posts: both are added and counted, the wave plays, the balloon shows
                ' the last row added. The poster's picture, saved within NUM_LIMIT_HH_IMAGE hours,
                ' is not fetched again, and the redraw releases the pictures that it replaces.
                HttpUtil.OAuth_UpdateTweet("tick one")
                HttpUtil.OAuth_UpdateTweet("tick two")
                ' Icons are saved in img under the poster's user id.
                Dim pic = Path.Combine("img", CStr(Served()(0)("user")("id")))
                ' A 2×2 bitmap written in its place marks the file, so a download would change its
                ' bytes.
                Using b As New Bitmap(2, 2)
                    b.Save(pic)
                End Using
                Dim mine = File.ReadAllBytes(pic)
                ' Kept so that after the redraw the old bitmap can be checked as disposed.
                Dim shown = CType(f3.DataGridView1.Rows(0).Cells("image").Value, Bitmap)
                Tick(f3, Function() status.Text <> "")
                ' The bytes are the same, so the recent picture was not downloaded again.
                Assert.Equal(mine, File.ReadAllBytes(pic))
                ' Reading Width of a disposed Bitmap throws ArgumentException.
                Assert.Throws(Of ArgumentException)(Function() shown.Width)
                Assert.Equal(rows + 2, f3.DT_Twit.Rows.Count)
                ' The status line adds the count of new posts, 2 here.
                Assert.Matches("^Last Update: \d\d/\d\d \d\d:\d\d /新着：2件$", status.Text)
                ' The balloon shows the screen name, a line break and the text of the last row
                ' added; newest come first, so that is "tick one".
                Assert.Equal(Served()(0)("user")("screen_name") & vbCrLf & "tick one", f3.NotifyIcon1.BalloonTipText)
                ' No error log yet, so the wave played without error.
                Assert.False(File.Exists(LogFile("ErrorLog")))

                ' The chosen wave is gone: playing it fails, and the tick logs the error. The
                ' poster's picture, now older than the limit (Mono takes the oldest time stamp for
                ' the creation time), is fetched again.
                File.Delete("a.wav")
                ' Moving the write time back NUM_LIMIT_HH_IMAGE + 1 hours, 24 + 1 = 25, puts the
                ' picture past the limit.
                File.SetLastWriteTime(pic, Now.AddHours(-AppConst.NUM_LIMIT_HH_IMAGE - 1))
                HttpUtil.OAuth_UpdateTweet("tick three")
                ' This tick waits for the error log instead of the status text, since the failing
                ' sound is what it records.
                Tick(f3, Function() File.Exists(LogFile("ErrorLog")))
                Assert.NotEqual(mine, File.ReadAllBytes(pic))
                ' The logged stack trace names PlaySound, where loading the missing file throws.
                Assert.Contains("at TwiPonBoxFW.ComUtil.PlaySound", File.ReadAllText(LogFile("ErrorLog")))
                ' The error is logged, never shown in a box.
                Assert.Empty(Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub OutOfRangeSettingsOrASecondCopyShowAMessageAndEnd()
        ' Each case writes default settings, shows the main form, and expects the program to end
        ' with just that one message and the tray icon hidden.
        Dim Ends = Sub(message As String)
                       Dim f3 = Forms.Form3
                       f3.WriteXML_AppConf(New TwiPonAppClass)
                       ShowMain()
                       Assert.True(Ended())
                       Assert.Equal({message}, Boxes)
                       Assert.False(f3.NotifyIcon1.Visible)
                   End Sub
        Run(Sub()
                ' 19 is refused as the record maximum, giving MSG_ERROR_001.
                Setting("NUM_DATA_MAX_REC", "19")
                Ends(ConfigurationManager.AppSettings("MSG_ERROR_001"))
            End Sub)
        Run(Sub()
                ' 301 is refused as the refresh interval, giving MSG_ERROR_002.
                Setting("NUM_NEXT_INTERNAL", "301")
                Ends(ConfigurationManager.AppSettings("MSG_ERROR_002"))
            End Sub)
        Run(Sub()
                ' Another process of this one's name stands for the first copy.
                Dim twin = Path.Combine(Environment.CurrentDirectory, Process.GetCurrentProcess.ProcessName)
                ' /bin/sleep, copied under this process's name and run for 60 seconds, keeps a
                ' process of that name alive during the check.
                File.Copy("/bin/sleep", twin)
                Using p = Process.Start(twin, "60")
                    Try
                        Ends("二重起動されました、終了します。")
                    Finally
                        ' Killed in Finally, so the sleeping copy never outlives a failed check.
                        p.Kill()
                        p.WaitForExit()
                    End Try
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub ClosingHidesToTheTrayWhichShowsItAgainAndExitEnds()
        Run(Sub()
                Dim f3 = Start()
                f3.Close()
                ' Closing only hides the window to the tray: it is neither visible nor disposed.
                Assert.False(f3.Visible Or f3.IsDisposed)
                Assert.True(f3.NotifyIcon1.Visible)
                ' OnMouseClick is protected, so reflection raises a left click on the tray icon.
                GetType(NotifyIcon).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f3.NotifyIcon1, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                Assert.True(f3.Visible)
                f3.Close()
                ' The tray menu's open item shows the window again as well.
                f3.OpenForm_StripMenuItem1.PerformClick()
                Assert.True(f3.Visible)
                f3.終了ToolStripMenuItem.PerformClick()
                ' Exit from the window menu ends the program and hides the tray icon.
                Assert.True(Ended())
                Assert.False(f3.NotifyIcon1.Visible)
            End Sub)
        Run(Sub()
                Dim f3 = Start()
                ' The tray menu's end item ends the program the same way.
                f3.EndStripMenuItem1.PerformClick()
                Assert.True(Ended())
                Assert.False(f3.NotifyIcon1.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub LogOptionDecidesWhetherTheLogFilesAreWritten()
        ' Runs once with logging on and once with it off.
        For Each opt In {"1", "0"}
            Run(Sub()
                    Dim f3 = Start(New TwiPonAppClass With {.user_name = "tester", .log_opt = opt})
                    ' A fetch that the stand-in refuses is an error to log.
                    Setting("oauth_token_secret", "wrong")
                    Assert.ThrowsAny(Of Exception)(AddressOf f3.DispProc)
                    ' The normal log and the error log exist only when log_opt is "1".
                    Assert.Equal(opt = "1", File.Exists(LogFile("Log")))
                    Assert.Equal(opt = "1", File.Exists(LogFile("ErrorLog")))
                    If opt = "1" Then
                        ' The normal log holds a line naming DispProc; the error log tags the
                        ' exception with [ERROR].
                        Assert.Contains(" DispProc() :", File.ReadAllText(LogFile("Log")))
                        Assert.Contains(" [ERROR] System.Net.WebException", File.ReadAllText(LogFile("ErrorLog")))
                    End If
                End Sub)
        Next
    End Sub

    <Fact>
    Public Sub ClsTest1RowsAreSortedShownAndCutToTheNewestMax()
        Run(Sub()
                Dim f3 = Start(New TwiPonAppClass With {.user_name = "tester", .log_opt = "1"})
                Dim t As New clsTest1
                Dim rows = t.Build_dt(f3.DT_Twit)
                ' Build_dt gives between 190 and 200 rows, the first one's text starting with the
                ' test user and its text.
                Assert.InRange(rows.Rows.Count, 190, 200)
                Assert.StartsWith("test_user: Test_もじ", rows.Rows(0)("text"))

                Dim sorted = t.Exec_Sort(rows)
                Dim ids = sorted.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("id"))).ToArray()
                ' Exec_Sort puts the ids in rising order.
                Assert.Equal(ids.OrderBy(Function(i) i), ids)

                File.Delete(LogFile("Log"))
                ' The log was deleted first, so its lines are just those ShowTable writes: one per
                ' row, ending in the id.
                t.ShowTable(sorted)
                Dim lines = File.ReadAllLines(LogFile("Log"))
                Assert.Equal(ids.Length, lines.Length)
                Assert.EndsWith(" id= " & ids(0), lines(0))

                ' A fetch keeps the NUM_DATA_MAX_REC highest ids of the old and new rows.
                File.Copy(Directory.GetFiles("img")(0), Path.Combine("img", "12345678"))
                ' Expected ids: the built rows and the current rows together, highest first.
                Dim all = ids.Concat(f3.DT_Twit.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("id")))).OrderByDescending(Function(i) i)
                f3.DT_Twit = rows
                f3.DispProc()
                Dim max = CInt(ConfigurationManager.AppSettings("NUM_DATA_MAX_REC"))
                ' Take(max) over the falling order is the expected result, so both the cut and the
                ' newest-first order are checked.
                Assert.Equal(all.Take(max), f3.DT_Twit.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("id"))))
            End Sub)
    End Sub
End Class
