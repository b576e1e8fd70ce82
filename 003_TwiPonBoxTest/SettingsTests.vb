Imports TwiPonBox
Imports TwiPonBoxFW.Type

''' <summary>
''' In the "program" collection, so these tests run one after another against the same local server.
''' </summary>
<Collection("program")>
Public Class SettingsTests

    ' The settings file as the program reads it.
    Private Shared Function Saved() As TwiPonAppClass
        ' Read back with the program's own reader, so the checks see what the program will load.
        Return Forms.Form3.ReadXML_AppConf()
    End Function

    <Fact>
    Public Sub FirstStartWritesTheDefaultsOpensTheSettingsAndCancelEnds()
        Run(Sub()
                ' The fresh working folder has no settings file, so startup writes the defaults
                ' and opens the settings window instead of the timeline.
                ShowMain()
                Dim fs = Forms.frm_Set
                Assert.True(Pump(Function() fs.Visible))
                Dim d As New TwiPonAppClass
                Dim conf = Saved()
                ' Each saved value equals the field of a new TwiPonAppClass, the defaults.
                Assert.Equal({d.sound, d.log_opt, d.font_Size, d.font_family, d.font_BackColor_R}, {conf.sound, conf.log_opt, conf.font_Size, conf.font_family, conf.font_BackColor_R})
                fs.btn_cancel.PerformClick()
                ' Cancelling on a first start ends the program instead of going on to the
                ' timeline.
                Assert.True(Ended())
            End Sub)
    End Sub

    <Fact>
    Public Sub SettingsWindowShowsRestoresAndSavesTheSettings()
        Run(Sub()
                ' Empty files are enough: a.wav must exist to be listed, and b.txt checks that
                ' other files are not offered.
                File.WriteAllText("a.wav", "")
                File.WriteAllText("b.txt", "")
                ' sound "2" selects the wave option, as the checked RadioSound_wave below shows.
                Forms.Form3.WriteXML_AppConf(New TwiPonAppClass With {.user_name = "alice", .sound = "2", .sound_fnm = "a.wav", .log_opt = "1", .notify_opt = "0", .cellAuto_opt = "1", .font_Size = "12",
                                             .font_BackColor_R = "10", .font_BackColor_G = "20", .font_BackColor_B = "30", .font_ForeColor_R = "200", .font_ForeColor_G = "100", .font_ForeColor_B = "50"})
                Dim fs = Forms.frm_Set
                fs.Show()
                Assert.Equal("alice", fs.txt_user.Text)
                Assert.True(fs.RadioSound_wave.Checked)
                ' Only a.wav is listed; b.txt in the same folder is left out.
                Assert.Equal({"a.wav"}, fs.ComboBox1.Items.Cast(Of String))
                Assert.Equal("a.wav", fs.ComboBox1.SelectedItem)
                Assert.Equal({True, False, True}, {fs.check_log.Checked, fs.check_noti.Checked, fs.check_AutoW.Checked})
                ' Font sizes are Single values; CInt turns 12.0 into 12 for the compare.
                Assert.Equal(12, CInt(fs.lbl_font_dmy.Font.Size))
                Assert.Equal({10, 20, 30, 200, 100, 50}, {fs.pnl_Color.BackColor.R, fs.pnl_Color.BackColor.G, fs.pnl_Color.BackColor.B, fs.pnl_ForeColor.BackColor.R, fs.pnl_ForeColor.BackColor.G, fs.pnl_ForeColor.BackColor.B}.Select(Function(b) CInt(b)))

                ' The defaults button restores row height, font and colours.
                fs.TabControl1.SelectedTab = fs.TabPage4
                fs.btn_font_init.PerformClick()
                ' 9, 255 and 0 are the defaults of font_Size, font_BackColor_G and
                ' font_ForeColor_G.
                Assert.Equal({9, 255, 0}, {CInt(fs.lbl_font_dmy.Font.Size), CInt(fs.pnl_Color.BackColor.G), CInt(fs.pnl_ForeColor.BackColor.G)})
                Assert.Equal("90", fs.txt_font_rHeight.Text)

                ' A row height or font size that is not a number is refused with a message.
                fs.txt_font_rHeight.Text = ""
                ' ValidationConstraints.None validates every child, hidden tabs included, with no
                ' focus moves; False means a Validating handler refused the value.
                Assert.False(fs.ValidateChildren(ValidationConstraints.None))
                fs.txt_font_rHeight.Text = "90"
                fs.txt_font_size.Text = "x"
                Assert.False(fs.ValidateChildren(ValidationConstraints.None))
                ' Each refused value shows the same message once.
                Assert.Equal({"数値以外が入力されています。", "数値以外が入力されています。"}, Boxes)
                fs.txt_font_size.Text = "12"
                ' Cleared so the later checks see only new messages.
                Boxes.Clear()

                ' Wave sound with no file picked: a message, and nothing written.
                fs.txt_user.Text = "bob"
                ' -1 leaves no wave file chosen while the wave option stays on.
                fs.ComboBox1.SelectedIndex = -1
                fs.btn_ok.PerformClick()
                ' The message arrives through the message loop, so the loop is pumped until a box
                ' has been answered.
                Assert.True(Pump(Function() Boxes.Count > 0))
                Assert.Equal({"WAVE形式ファイルを選択して下さい。"}, Boxes)
                ' user_name is still alice, so the refused OK wrote nothing.
                Assert.Equal("alice", Saved().user_name)

                ' OK writes the window's settings and, on the first start, goes on to the timeline.
                fs.ComboBox1.SelectedIndex = 0
                ' Turning notify back on gives the notify_opt of "1" checked below.
                fs.check_noti.Checked = True
                fs.btn_ok.PerformClick()
                Dim conf = Saved()
                ' Back colour B 255 and fore colour R 0 are the defaults restored earlier, not the
                ' 30 and 200 first written.
                Assert.Equal({"bob", "2", "a.wav", "1", "1", "1", "255", "0"}, {conf.user_name, conf.sound, conf.sound_fnm, conf.log_opt, conf.notify_opt, conf.cellAuto_opt, conf.font_BackColor_B, conf.font_ForeColor_R})
                Dim f3 = Forms.Form3
                ' On a first start, OK goes on to load the timeline, so the wait lasts until rows
                ' are shown.
                Assert.True(Pump(Function() f3.Visible AndAlso f3.DT_Twit.Rows.Count > 0))
                ' The title carries the user name just saved.
                Assert.Equal("TwiPonBox :bob", f3.Text)
                ' The only message is the wave-file one from before.
                Assert.Single(Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub SettingsFromTheTimelineReloadRefetchOnANewAccountAndRedraw()
        Run(Sub()
                Dim f3 = Start()
                ' Opening the settings from the menu must stop the refresh timer while the window
                ' is open.
                Dim Open = Function()
                               f3.オプションOToolStripMenuItem.PerformClick()
                               Assert.False(f3.Timer1.Enabled)
                               Return Forms.frm_Set
                           End Function

                ' Cancel goes back to the timeline window.
                Dim fs = Open()
                Assert.True(fs.Visible)
                fs.btn_cancel.PerformClick()
                ' Cancel brings the timeline window back and restarts the timer.
                Assert.True(f3.Visible AndAlso f3.Timer1.Enabled)
                Assert.True(fs.IsDisposed)

                ' The same account: no new fetch, but the grid takes the new font and colours.
                Dim first = TwiPonBoxFW.HttpUtil.OAuth_UpdateTweet("settings " & Guid.NewGuid.ToString)
                Dim rows = f3.DT_Twit.Rows.Count
                fs = Open()
                fs.pnl_Color.BackColor = Color.FromArgb(1, 2, 3)
                fs.pnl_ForeColor.BackColor = Color.FromArgb(4, 5, 6)
                ' The new size should reach the grid's default cell style, as the check below
                ' shows.
                fs.lbl_font_dmy.Font = New Font(fs.lbl_font_dmy.Font.FontFamily, 14)
                fs.btn_ok.PerformClick()
                Dim style = f3.DataGridView1.DefaultCellStyle
                Assert.Equal({1, 2, 3, 4, 5, 6, 14}, {style.BackColor.R, style.BackColor.G, style.BackColor.B, style.ForeColor.R, style.ForeColor.G, style.ForeColor.B, CByte(style.Font.Size)}.Select(Function(b) CInt(b)))
                ' The row count is unchanged: the same account causes no refetch, even with a new
                ' post on the server.
                Assert.Equal(rows, f3.DT_Twit.Rows.Count)
                Assert.True(f3.Timer1.Enabled)

                ' Another account: the timeline is fetched again.
                fs = Open()
                fs.txt_user.Text = "other"
                fs.btn_ok.PerformClick()
                Assert.Equal("other", f3.DT_Config.user_name)
                ' A new user name forces a fetch, which picks up the earlier post as one more row.
                Assert.Equal(rows + 1, f3.DT_Twit.Rows.Count)
                Assert.Empty(Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub VersionMenuOpensTheVersionWindow()
        Run(Sub()
                Dim f3 = Start()
                f3.バージョン情報AToolStripMenuItem.PerformClick()
                Dim fv = Forms.frm_version
                Assert.True(fv.Visible)
                ' The label is the product name, " Ver." and the program assembly's version.
                Assert.Equal("TwiPonBox Ver." & GetType(Form3).Assembly.GetName.Version.ToString, fv.lbl_ver.Text)
            End Sub)
    End Sub
End Class
