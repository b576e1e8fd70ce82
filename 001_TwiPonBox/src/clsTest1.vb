' Generates, sorts and logs sample timeline rows in DataTables that share a source table's schema.
' Build_dt fills 200 rows using the Form3.GridColumns names, Exec_Sort reorders them by id, and
' ShowTable writes each id to the log named by the Log setting. Option Strict Off allows the
' implicit conversions used here.
Option Strict Off
Imports System.Data

Public Class clsTest1
    Public Function Build_dt(src As DataTable) As DataTable
        Dim dt As New DataTable
        Dim message As String = "Test_もじ、Test_もじ、Test_もじ、Test_もじ、Test_もじ、Test_もじ、Test_もじ_"

        ' Clone copies the columns and constraints but no rows, so the result starts empty with
        ' src's schema.
        dt = src.Clone()
        Try

            Dim rnd As New System.Random()
            Dim i As Integer
            Dim c As Exception
            Dim row As DataRow
            Dim created_at As String
            Dim id As String
            Dim text As String
            Dim user_id As String
            Dim user_screen_name As Object
            Dim user_name As String
            Dim user_profile_image_url As String

            For i = 0 To 199
                user_id = "12345678"
                user_name = "テストユーザー"
                user_profile_image_url = "http://s.twimg.com/a/1258674567/images/default_profile_2_normal.png"
                user_screen_name = "test_user"
                created_at = (Date.Now).ToString("MM/dd HH:mm")
                ' Random non-negative Integer, implicitly converted to text.
                id = rnd.Next()
                text = message & id
                row = dt.NewRow
                row(Form3.GridColumns.id.ToString) = id
                row(Form3.GridColumns.text.ToString) = user_screen_name & ": " & text
                ' The text column holds the screen name and message, then a line with the user
                ' name and time.
                row(Form3.GridColumns.text.ToString) += vbCrLf & "●" & user_name & ", " & created_at & vbCrLf
                row(Form3.GridColumns.text_02.ToString) = text
                row(Form3.GridColumns.user_id.ToString) = user_id
                row(Form3.GridColumns.user_screen_name.ToString) = user_screen_name
                row(Form3.GridColumns.user_profile_image_url.ToString) = user_profile_image_url
                row(Form3.GridColumns.created_at.ToString) = created_at
                Try
                    ' A row that Add rejects is skipped, so fewer than 200 rows may come back.
                    dt.Rows.Add(row)
                Catch c
                End Try
            Next

        Catch ex As Exception
            Throw ex
        End Try
        Return dt
    End Function

    '指定されたデータテーブルをソートする
    Public Function Exec_Sort(src As DataTable) As DataTable
        Dim dt As DataTable = src.Clone

        Try
            Dim dv As New DataView(src)
            ' The view orders rows by the id column, and ImportRow then copies them into the empty
            ' clone in that order.
            dv.Sort = "id"

            Dim drv As DataRowView
            For Each drv In dv
                dt.ImportRow(drv.Row)
            Next
        Catch ex As Exception
            Throw ex
        End Try
        Return dt
    End Function

    Public Sub ShowTable(dt As DataTable)
        Dim row As DataRow
        Dim record_id As String
        For Each row In dt.Rows
            record_id = row("id").ToString
            Form3.WriteLog02(AppUtilities.GetConfig("Log"), "id= " & record_id)
        Next
    End Sub
End Class
