' Turns a JSON reply text into an ArrayList of string fields, in the order given by each method's
' header comment. Each method expects the text to be a JSON array of objects and copies named keys
' from every element, so the values returned come from the last element and an empty array gives
' empty strings. Any failure, such as invalid JSON, a top-level object instead of an array, or a
' missing key, is rethrown to the caller.
Imports System
Imports System.Web.Script.Serialization
Imports System.Collections

Public Class JsonUtil

    '返却用の値を取得処理
    '戻り値=> 0:return_code 1:mgs
    Public Shared Function Get_JsonRetcode( _
     ByVal s As String _
  ) As ArrayList

        Dim al_rtn As New ArrayList
        Try
            Dim str_ret As String = String.Empty
            Dim str_msg As String = String.Empty
            'デシリアライズ
            Dim json As New JavaScriptSerializer
            ' For a JSON array, DeserializeObject yields an Object array whose elements are
            ' dictionaries keyed by property name.
            Dim s_deserializeJP As Object = json.DeserializeObject(s)
            For Each oneline As Object In CType(s_deserializeJP, Array)
                ' Late-bound lookup where a JSON number converts to its text, e.g.
                ' [{"ret":0,"msg":"ok"}] gives the list "0","ok".
                str_ret = oneline("ret")
                str_msg = oneline("msg")
            Next
            al_rtn.Add(str_ret)
            al_rtn.Add(str_msg)
            Return al_rtn
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    '返却用の値を取得処理GetJsonRetcode_02
    '戻り値=> 0:return_code 1:id 2:mgs
    Public Shared Function Get_JsonRetcode_02( _
     ByVal s As String _
  ) As ArrayList

        Dim al_rtn As New ArrayList
        Try
            Dim str_ret As String = String.Empty
            Dim str_id As String = String.Empty
            Dim str_msg As String = String.Empty
            'デシリアライズ
            Dim json As New JavaScriptSerializer
            Dim s_deserializeJP As Object = json.DeserializeObject(s)
            For Each oneline As Object In CType(s_deserializeJP, Array)
                str_ret = oneline("ret")
                ' Key id must be present in every element, or the lookup throws.
                str_id = oneline("id")
                str_msg = oneline("msg")
            Next
            al_rtn.Add(str_ret)
            al_rtn.Add(str_id)
            al_rtn.Add(str_msg)
            Return al_rtn
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '返却用の値を取得処理
    '戻り値=> 0:return_code 1:ct_num 2:ct_num_24 3:mgs
    Public Shared Function Get_JsonRetcode_03( _
     ByVal s As String _
  ) As ArrayList

        Dim al_rtn As New ArrayList
        Try
            Dim str_ret As String = String.Empty
            Dim str_ct_num As String = String.Empty
            Dim str_ct_num_24 As String = String.Empty
            Dim str_msg As String = String.Empty

            Dim json As New JavaScriptSerializer
            'デシリアライズ
            Dim s_deserializeJP As Object = json.DeserializeObject(s)

            For Each oneline As Object In CType(s_deserializeJP, Array)
                str_ret = oneline("ret")
                str_ct_num = oneline("ct_num")
                str_ct_num_24 = oneline("ct_num_24")
                str_msg = oneline("msg")
            Next

            ' Order matters: callers read index 0 ret, 1 ct_num, 2 ct_num_24, 3 msg.
            al_rtn.Add(str_ret)
            al_rtn.Add(str_ct_num)
            al_rtn.Add(str_ct_num_24)
            al_rtn.Add(str_msg)

            Return al_rtn

        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
