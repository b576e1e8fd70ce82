Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Shared helpers that send signed requests to the URLs under url_home_timeline and url_update and
''' return the raw response text.
''' </summary>
Public Class HttpUtil

    '関数名	:OAuth_ReadTweet
    '機能	:ホームタイムライン（JSON）を取得
    Public Shared Function OAuth_ReadTweet() As String
        ' A GET with an empty name, so only the oauth_ parameters are signed and no form body is
        ' written.
        Return OAuth_Request("GET", ConFunc.GetConfig_FW("url_home_timeline"), "", "")
    End Function

    '関数名	:OAuth_UpdateTweet
    '機能	:つぶやきを投稿
    Public Shared Function OAuth_UpdateTweet(ByVal status As String) As String
        ' The status text is both signed as a parameter and sent as the form body, so the
        ' signature covers the exact text posted.
        Return OAuth_Request("POST", ConFunc.GetConfig_FW("url_update"), "status", status)
    End Function

    '関数名	:OAuth_Request
    '機能	:OAuth 1.0a（HMAC-SHA1）で署名した要求を送り、応答の本文を返す
    '        name が空でなければ name=value を本文として送る
    Private Shared Function OAuth_Request(ByVal method As String, ByVal url As String, ByVal name As String, ByVal value As String) As String
        ' The ordinal sorted dictionary keeps names in byte order, the order the signature base
        ' string needs; another order would give a signature the server rejects.
        Dim prm As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
        prm("oauth_consumer_key") = ConFunc.GetConfig_FW("oauth_consumer_key")
        ' A GUID in "N" form, 32 hex digits with no hyphens, gives each request a fresh nonce.
        prm("oauth_nonce") = Guid.NewGuid().ToString("N")
        prm("oauth_signature_method") = "HMAC-SHA1"
        ' Whole seconds since the Unix epoch, counted from UtcNow so the local time zone does not
        ' shift it.
        prm("oauth_timestamp") = CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds).ToString()
        prm("oauth_token") = ConFunc.GetConfig_FW("oauth_token")
        prm("oauth_version") = "1.0"
        Dim body As String = ""
        If name <> "" Then
            ' "status" sorts after every oauth_ name, so it comes last in the signed list.
            prm(name) = value
            body = name & "=" & Uri.EscapeDataString(value)
        End If

        '署名のベース文字列と鍵
        Dim pairs As New List(Of String)
        For Each kv As KeyValuePair(Of String, String) In prm
            pairs.Add(Uri.EscapeDataString(kv.Key) & "=" & Uri.EscapeDataString(kv.Value))
        Next
        ' The pair list is encoded a second time as a whole, so its '=' and '&' appear as %3D and
        ' %26 in the base string.
        Dim baseStr As String = method & "&" & Uri.EscapeDataString(url) & "&" & Uri.EscapeDataString(String.Join("&", pairs.ToArray()))
        ' The signing key is the encoded consumer secret and token secret joined by '&'.
        Dim key As String = Uri.EscapeDataString(ConFunc.GetConfig_FW("oauth_consumer_secret")) & "&" & Uri.EscapeDataString(ConFunc.GetConfig_FW("oauth_token_secret"))
        Dim hmac As New HMACSHA1(Encoding.ASCII.GetBytes(key))
        ' The signature is added only after hashing, so it is not part of its own base string but
        ' still reaches the header loop below.
        prm("oauth_signature") = Convert.ToBase64String(hmac.ComputeHash(Encoding.ASCII.GetBytes(baseStr)))

        'Authorization ヘッダー（oauth_ の値のみ）
        Dim auth As New List(Of String)
        For Each kv As KeyValuePair(Of String, String) In prm
            ' Only oauth_ entries go into the header, each value encoded and quoted; the status
            ' travels in the body alone.
            If kv.Key.StartsWith("oauth_") Then auth.Add(kv.Key & "=""" & Uri.EscapeDataString(kv.Value) & """")
        Next

        Dim req As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        req.Method = method
        req.Headers.Add("Authorization", "OAuth " & String.Join(", ", auth.ToArray()))
        ' Content type and body are written only when a form parameter was given; a GET sends
        ' headers only.
        If body <> "" Then
            Dim data As Byte() = Encoding.ASCII.GetBytes(body)
            req.ContentType = "application/x-www-form-urlencoded"
            Dim st As Stream = req.GetRequestStream()
            st.Write(data, 0, data.Length)
            st.Close()
        End If
        ' An error status makes GetResponse throw a WebException, which the posting window shows
        ' in a message box.
        Dim res As WebResponse = req.GetResponse()
        Dim sr As New StreamReader(res.GetResponseStream(), Encoding.UTF8)
        ' The body is read as UTF-8 and returned through the function name.
        OAuth_Request = sr.ReadToEnd()
        sr.Close()
        res.Close()
    End Function

End Class
