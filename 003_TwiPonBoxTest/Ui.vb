Imports System.Reflection
Imports TwiPonBoxFW.Type

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's windows in this process. The program's default forms (My.Forms) belong
''' to the thread that uses them, so each test runs on a new thread in a new working folder and
''' meets the windows as a fresh start would.
''' </summary>
Friend Module Ui
    ''' <summary>The texts of the message boxes answered during the current test.</summary>
    Public Boxes As New List(Of String)
    Private ReadOnly Unhandled As New List(Of Exception)
    Private ReadOnly Saved As New Dictionary(Of String, String)

    Sub New()
        AddHandler Application.ThreadException, Sub(s, e) Unhandled.Add(e.Exception)
    End Sub

    Public ReadOnly Property Forms As TwiPonBox.My.MyProject.MyForms
        Get
            Return TwiPonBox.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Runs body on a new thread in a new working folder, then ends the program.</summary>
    Public Sub Run(body As Action)
        Dim home As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = NewFolder()
        Boxes.Clear()
        Unhandled.Clear()
        Dim err As Exception = Nothing
        Dim t As New Threading.Thread(
            Sub()
                Dim answer As New Timer With {.Interval = 50}
                AddHandler answer.Tick, AddressOf AnswerBoxes
                answer.Start()
                Try
                    body()
                Catch ex As Exception
                    err = ex
                Finally
                    answer.Dispose()
                    Application.Exit()
                End Try
            End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        Environment.CurrentDirectory = home
        For Each kv In Saved.ToArray()
            Put(kv.Key, kv.Value)
        Next
        Saved.Clear()
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
        If Unhandled.Count > 0 Then Throw New Exception("unhandled", Unhandled(0))
    End Sub

    ''' <summary>Makes a new empty folder under the temp folder.</summary>
    Public Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "twiponbox-" & Guid.NewGuid.ToString("N"))).FullName
    End Function

    ' Closes each open message box, keeping its text.
    Private Sub AnswerBoxes(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.GetType.Name = "MessageBoxForm" Then
                Boxes.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>Pumps the message loop until done is true; False after the time is up.</summary>
    Public Function Pump(done As Func(Of Boolean), Optional ms As Integer = 15000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            If done() Then Return True
            Threading.Thread.Sleep(10)
        Loop While sw.ElapsedMilliseconds < ms
        Return False
    End Function

    ''' <summary>Changes an appSettings value until the test ends.</summary>
    Public Sub Setting(key As String, value As String)
        If Not Saved.ContainsKey(key) Then Saved(key) = ConfigurationManager.AppSettings(key)
        Put(key, value)
    End Sub

    ' Mono makes appSettings anew at each read, from the configuration that it keeps here.
    Private Sub Put(key As String, value As String)
        Dim sys As Object = GetType(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim conf = CType(sys.GetType.GetProperty("Configuration", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(sys), Configuration)
        conf.AppSettings.Settings(key).Value = value
    End Sub

    Private Main As TwiPonBox.frm_Main

    ''' <summary>Shows the hidden main form, as the program's startup does.</summary>
    Public Sub ShowMain()
        Main = Forms.frm_Main
        Main.Show()
    End Sub

    ''' <summary>Waits for the program to end: its main form is closed then.</summary>
    Public Function Ended() As Boolean
        Return Pump(Function() Main.IsDisposed)
    End Function

    ''' <summary>Writes the settings file with the program's own writer, then starts the program
    ''' and waits for the timeline window.</summary>
    Public Function Start(Optional conf As TwiPonAppClass = Nothing) As TwiPonBox.Form3
        Forms.Form3.WriteXML_AppConf(If(conf, New TwiPonAppClass With {.user_name = "tester"}))
        ShowMain()
        Dim f3 As TwiPonBox.Form3 = Forms.Form3
        Pump(Function() f3.Visible AndAlso f3.DT_Twit.Rows.Count > 0)
        Return f3
    End Function

    ''' <summary>Writes a short silent .wav file.</summary>
    Public Sub WriteWav(name As String)
        Using w As New BinaryWriter(File.Create(name))
            w.Write("RIFF".ToCharArray())
            w.Write(36 + 160)
            w.Write("WAVEfmt ".ToCharArray())
            w.Write(New Integer() {16, &H10001, 8000, 16000, &H100002}.SelectMany(AddressOf BitConverter.GetBytes).ToArray())
            w.Write("data".ToCharArray())
            w.Write(160)
            w.Write(New Byte(159) {})
        End Using
    End Sub

    ''' <summary>The timeline as the stand-in serves it now, through the library's own call.</summary>
    Public Function Served() As Object()
        Return CType(New Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(TwiPonBoxFW.HttpUtil.OAuth_ReadTweet()), Object())
    End Function
End Module

''' <summary>Starts the microblog stand-in from stubs/ on the port that App.config names.</summary>
Public Class StubServer
    Implements IDisposable
    Private ReadOnly proc As Process

    Public Sub New()
        Dim port As Integer = New Uri(ConfigurationManager.AppSettings("url_home_timeline")).Port
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(dir, "stubs"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        proc = Process.Start(New ProcessStartInfo("python3", """" & Path.Combine(dir, "stubs", "microblog.py") & """ " & port) With {.UseShellExecute = False})
        For i As Integer = 1 To 100
            Try
                Using c As New Net.Sockets.TcpClient("localhost", port)
                    Exit For
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not proc.HasExited Then proc.Kill()
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of StubServer)
End Class
