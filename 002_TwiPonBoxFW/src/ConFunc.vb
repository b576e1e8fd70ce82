' Wraps small shared helpers: VB string slicing, reading appSettings values, and appending
' time-stamped lines to a log file whose path is built from the current time. Every member is
' Shared, and the only state is the lock that serializes log writes.
Imports System
Imports System.IO
Imports System.Text
Imports System.Timers

Public Class ConFunc

    Private Shared logLock As String = ""

    ''---------------------------
    '''<summary>
    '''文字列の左から数える
    ''' </summary>
    ''' <param name="s">文字列</param>
    ''' <param name="i">切り取る長さ</param>
    '''<returns>切り取られた文字列 </returns>
    '''<remarks>文字列の左から数える</remarks>
    ''---------------------------
    Public Shared Function Left_FW(ByVal s As String, ByVal i As Integer) As String
        ' Uses Microsoft.VisualBasic Left, so a length beyond the string returns the whole string
        ' and a negative length throws.
        Left_FW = Left(s, i)
    End Function

    ''---------------------------
    '''<summary>
    '''文字列の右から数える
    ''' </summary>
    ''' <param name="s">文字列</param>
    ''' <param name="i">切り取る長さ</param>
    '''<returns>切り取られた文字列 </returns>
    '''<remarks>文字列の右から数える</remarks>
    ''---------------------------
    Public Shared Function Right_FW(ByVal s As String, ByVal i As Integer) As String
        Right_FW = Right(s, i)
    End Function

    '関数名	:GetConfig_FW
    '機能	:設定ファイル読込
    Public Shared Function GetConfig_FW(ByVal keyname As String) As String
        GetConfig_FW = Configuration.ConfigurationSettings.AppSettings.Item(keyname)
    End Function

    '関数名	:WriteLog_FW
    '機能	:ログ出力
    Public Shared Sub WriteLog_FW(ByVal fp As String, ByVal str As String)
        Dim sw As StreamWriter = Nothing
        SyncLock logLock
            Try
                ' fp is a format pattern filled with the current time, so a pattern like
                ' log_{0:yyyyMMdd}.txt gives one file per day.
                fp = String.Format(fp, Date.Now)
                ' Opens the file in append mode; the Finally closes it even if the write fails,
                ' and the exception still propagates.
                sw = New StreamWriter(fp, True, Encoding.GetEncoding("Shift_JIS"))
                sw.WriteLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss ") + str)
            Finally
                If Not IsNothing(sw) Then
                    sw.Close()
                End If
            End Try
        End SyncLock
    End Sub

End Class
