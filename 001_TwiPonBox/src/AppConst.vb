''' <summary>
''' Fixed values of the program.
''' </summary>
Friend Module AppConst
    ' 設定ファイル名
    Public Const STR_FNM_Conf As String = "TwiPonBox_Conf.xml"
    ' 画像を取り直すまでの時間（時間）
    Public Const NUM_LIMIT_HH_IMAGE As Integer = 24
    ' この大きさ以下のフォントでは行を1行足す
    Public Const NUM_Min_font_Size As Integer = 8
End Module
