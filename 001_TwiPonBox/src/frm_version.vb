''' <summary>
''' About window whose label, set on load, joins the assembly product name, " Ver." and its full
''' assembly version.
''' </summary>
Public Class frm_version

    ' *******************************************************
    ' フォームロード時の処理：製品名とバージョンを表示
    ' *******************************************************
    Private Sub frm_version_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lbl_ver.Text = My.Application.Info.ProductName & " Ver." & My.Application.Info.Version.ToString
    End Sub
End Class
