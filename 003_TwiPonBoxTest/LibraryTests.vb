Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports TwiPonBoxFW

''' <summary>
''' Tests of the library's shared helpers; the mail test takes the message on a one-shot SMTP
''' listener inside this process.
''' </summary>
Public Class LibraryTests

    ''' <summary>Takes one mail on localhost port 25, where mail_host sends it.</summary>
    Private Class MailReceiver
        Public From, Rcpt, Data As String
        Private ReadOnly listener As TcpListener = TcpListener.Create(25)
        Private ReadOnly worker As Threading.Thread

        ''' <summary>
        ''' Listening starts in the constructor, before the test sends, so the connection is
        ''' accepted and not refused.
        ''' </summary>
        Public Sub New()
            listener.Start()
            worker = New Threading.Thread(AddressOf Receive)
            worker.Start()
        End Sub

        Private Sub Receive()
            ' Each reply line ends in CRLF and is flushed at once, since the client waits for each
            ' reply before sending its next command.
            Using c = listener.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s, Encoding.ASCII), w As New StreamWriter(s, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
                w.WriteLine("220 localhost")
                Dim line = r.ReadLine()
                ' Every command but DATA and QUIT just gets 250 OK, so greetings and the sender
                ' and recipient lines pass without checks.
                Do Until line Is Nothing OrElse line.ToUpperInvariant = "QUIT"
                    ' Substring(10) skips "MAIL FROM:" and Trim drops spaces and angle brackets,
                    ' so "MAIL FROM:<x>" gives "x".
                    If line.ToUpperInvariant.StartsWith("MAIL FROM:") Then From = line.Substring(10).Trim(" "c, "<"c, ">"c)
                    If line.ToUpperInvariant.StartsWith("RCPT TO:") Then Rcpt = line.Substring(8).Trim(" "c, "<"c, ">"c)
                    If line.ToUpperInvariant = "DATA" Then
                        w.WriteLine("354 go ahead")
                        Dim sb As New StringBuilder
                        line = r.ReadLine()
                        Do Until line = "."
                            sb.Append(line).Append(vbCrLf)
                            line = r.ReadLine()
                        Loop
                        Data = sb.ToString()
                    End If
                    ' After DATA this 250 answers the closing dot, as DATA itself already got 354.
                    w.WriteLine("250 OK")
                    line = r.ReadLine()
                Loop
                w.WriteLine("221 bye")
            End Using
            ' Stopping after one session frees port 25 for the next run.
            listener.Stop()
        End Sub

        Public Sub Wait()
            ' Join waits at most 10 seconds, so a mail that never arrives fails the test instead
            ' of hanging it.
            Assert.True(worker.Join(10000))
        End Sub
    End Class

    <Fact>
    Public Sub ConFuncCutsStringsReadsSettingsAndAppendsDatedLogLines()
        ' A count past the length returns the whole string: 20 against 9 characters gives
        ' "TwiPonBox".
        Assert.Equal({"Twi", "Box", "TwiPonBox"}, {ConFunc.Left_FW("TwiPonBox", 3), ConFunc.Right_FW("TwiPonBox", 3), ConFunc.Left_FW("TwiPonBox", 20)})
        Assert.Equal("localhost", ConFunc.GetConfig_FW("mail_host"))
        ' A missing key gives Nothing, not an empty string.
        Assert.Null(ConFunc.GetConfig_FW("no_such_key"))

        Dim dir = NewFolder()
        ' The path is a format string, so the log lands in a file named by today's date, which the
        ' read below rebuilds the same way.
        Dim fp = Path.Combine(dir, "fw_{0:yyyyMMdd}.txt")
        ConFunc.WriteLog_FW(fp, "一行目")
        ConFunc.WriteLog_FW(fp, "二行目")
        ' Read as Shift_JIS: two calls append two lines, each starting with a yyyy/MM/dd HH:mm:ss
        ' stamp and a space.
        Dim lines = File.ReadAllLines(String.Format(fp, Date.Now), Encoding.GetEncoding("Shift_JIS"))
        Assert.Equal(2, lines.Length)
        Assert.Matches("^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d 一行目$", lines(0))
        Assert.EndsWith(" 二行目", lines(1))
    End Sub

    <Fact>
    Public Sub JsonRetcodesComeFromTheLastElementInOrder()
        ' Only the last element counts: with ret 0 first and ret 1 second, the result is "1" and
        ' "second".
        Assert.Equal({"1", "second"}, JsonUtil.Get_JsonRetcode("[{""ret"":""0"",""msg"":""first""},{""ret"":""1"",""msg"":""second""}]").Cast(Of String))
        Assert.Equal({"0", "42", "ok"}, JsonUtil.Get_JsonRetcode_02("[{""ret"":""0"",""id"":""42"",""msg"":""ok""}]").Cast(Of String))
        Assert.Equal({"0", "7", "3", "ok"}, JsonUtil.Get_JsonRetcode_03("[{""ret"":""0"",""ct_num"":""7"",""ct_num_24"":""3"",""msg"":""ok""}]").Cast(Of String))
        ' An empty array gives one empty string per field, four for the _03 form.
        Assert.Equal({"", "", "", ""}, JsonUtil.Get_JsonRetcode_03("[]").Cast(Of String))
    End Sub

    <Fact>
    Public Sub SendMailSmtpSendsTheBodyInIso2022JpToMailTo()
        Dim mail As New MailReceiver
        SmtpUtil.Send_MailSmtp("TwiPonBox report", "新着があります。")
        mail.Wait()
        Assert.Equal(ConfigurationManager.AppSettings("mail_from"), mail.From)
        Assert.Equal(ConfigurationManager.AppSettings("mail_to"), mail.Rcpt)
        ' Headers and body split at the first blank line; a count of 2 keeps any later blank lines
        ' inside the body.
        Dim parts = mail.Data.Split({vbCrLf & vbCrLf}, 2, StringSplitOptions.None)
        Assert.Contains("Subject: TwiPonBox report", parts(0))
        Assert.Contains("charset=""iso-2022-jp""", parts(0))
        ' The body arrives as 7-bit ISO-2022-JP (code page 50220), so its ASCII bytes decode back
        ' to Japanese; TrimEnd drops the CRLF the receiver appended.
        Assert.Equal("新着があります。", Encoding.GetEncoding(50220).GetString(Encoding.ASCII.GetBytes(parts(1))).TrimEnd())
    End Sub

    <Fact>
    Public Sub ComUtilReadsTheApiFieldsAndClearsTheImageFolder()
        ' The +0000 offset means UTC, so the expected value is that same instant turned to local
        ' time.
        Assert.Equal(New DateTime(2008, 8, 27, 13, 8, 45, DateTimeKind.Utc).ToLocalTime(), ComUtil.ConvGMT_ToDatetime("Wed Aug 27 13:08:45 +0000 2008"))
        ' Tags are removed and the link text stays; a plain value such as "web" passes unchanged.
        Assert.Equal("DeskClient", ComUtil.Get_SourceStr("<a href=""http://localhost/"" rel=""nofollow"">DeskClient</a>"))
        Assert.Equal("web", ComUtil.Get_SourceStr("web"))

        Dim dir = NewFolder()
        File.WriteAllText(Path.Combine(dir, "11"), "")
        File.WriteAllText(Path.Combine(dir, "12"), "")
        ComUtil.DeleteFile_forDir(dir)
        Assert.Empty(Directory.GetFiles(dir))
    End Sub
End Class
