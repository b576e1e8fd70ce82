' Shared helpers: a blank-string test, an appSettings lookup, and an appending Shift_JIS log
' writer whose path is a format pattern filled with the current time. All log writes are
' serialized on the module's lock field.
Option Strict On
Option Explicit On

Imports System.Configuration
Imports System.IO

Friend Module AppUtilities
    Dim logLock As String = ""

    ' ブランク判定
    Public Function IsBlank(ByVal str As String) As Boolean
        ' VB Trim returns an empty string for Nothing, so Nothing also counts as blank.
        Return (Trim(str) = "")
    End Function

    ' 設定値を取得する
    Public Function GetConfig(keyname As String) As String
        Return ConfigurationSettings.AppSettings(keyname)
    End Function

    ' ログ出力処理
    Public Sub WriteLog(ByVal fp As String, ByVal str As String, Optional ByVal flg As String = "0")
        Dim objStreamWriter As StreamWriter = Nothing

        ' A flg of "0" or empty turns logging off.
        If flg = "0" Or flg = String.Empty Then Exit Sub

        SyncLock logLock
            Try
                fp = String.Format(fp, DateTime.Now)
                objStreamWriter = New StreamWriter(fp, True, System.Text.Encoding.GetEncoding("Shift_JIS"))
                objStreamWriter.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & str)
            Finally
                If Not IsNothing(objStreamWriter) Then
                    objStreamWriter.Close()
                End If
            End Try
        End SyncLock
    End Sub
End Module
