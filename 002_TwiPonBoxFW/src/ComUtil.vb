Imports System
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Public Class ComUtil

    '関数名	:DeleteFile_forDir
    '機能	:フォルダ内のファイルを削除
    Public Shared Sub DeleteFile_forDir(ByVal dir As String)
        For Each f As String In Directory.GetFiles(dir)
            File.Delete(f)
        Next
    End Sub

    '関数名	:PlaySound
    '機能	:wavファイルを鳴らす
    Public Shared Sub PlaySound(ByVal fnm As String)
        Dim player As New System.Media.SoundPlayer(fnm)
        ' 読み込みは同期で行い、ファイルがなければここで例外になる
        player.Load()
        player.Play()
    End Sub

    '関数名	:ConvGMT_ToDatetime
    '機能	:"Wed Aug 27 13:08:45 +0000 2008" 形式の日時を現地時刻にする
    Public Shared Function ConvGMT_ToDatetime(ByVal s As String) As DateTime
        Return DateTimeOffset.ParseExact(s, "ddd MMM dd HH:mm:ss zzz yyyy", CultureInfo.InvariantCulture).LocalDateTime
    End Function

    '関数名	:Get_SourceStr
    '機能	:source（リンクまたは "web" など）からクライアント名を取り出す
    Public Shared Function Get_SourceStr(ByVal s As String) As String
        Return Regex.Replace(s, "<[^>]*>", "")
    End Function

    '関数名	:SortDataTable
    '機能	:DataView の並び順（"id DESC" など）で並べた表を返す
    Public Shared Function SortDataTable(ByVal dt As DataTable, ByVal sort As String) As DataTable
        Dim dv As New DataView(dt)
        dv.Sort = sort
        Return dv.ToTable()
    End Function

End Class
