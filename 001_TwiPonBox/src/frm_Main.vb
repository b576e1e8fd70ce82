' Hides the main form on load, resets the status to 0, and picks a start screen: without a config
' file it saves a default config through Form3 and opens frm_Set, otherwise it opens frm_Start.
' ReadTweet reloads the config into DT_Config and keeps the response text in STR_HTTP_Res.
Imports TwiPonBoxFW

Public Class frm_Main

    Public DT_Config As Type.TwiPonAppClass
    Public STR_HTTP_Res As String
    Public NUM_Stat As Integer = 0

    ' *******************************************************
    ' フォームロード時の処理
    ' *******************************************************
    Private Sub frm_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'フォームロード直後に非表示する
            Me.Hide()

            NUM_Stat = 0

            If System.IO.File.Exists(AppConst.STR_FNM_Conf) = False Then
                Dim DT_Conf As New Type.TwiPonAppClass
                ' Writing the defaults first means the file exists before frm_Set is shown.
                Form3.WriteXML_AppConf(DT_Conf)

                frm_Set.Show()

            Else
                frm_Start.Show()
            End If

        Catch ex As System.Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub ReadTweet()
        Try

            ' The config is read again from the file on every call rather than kept from load.
            DT_Config = Form3.ReadXML_AppConf()

            STR_HTTP_Res = HttpUtil.OAuth_ReadTweet()

        Catch ex As System.Exception
            Throw (ex)
        End Try
    End Sub
End Class
