''' <summary>
''' Holds the settings types; a new TwiPonAppClass is the default settings.
''' </summary>
Public Class Type

    ''' <summary>
    ''' Every field, flags and numbers included, is a string; a new instance holds the defaults, and
    ''' the settings window's defaults button restores the same row height, size and colours.
    ''' </summary>
    Public Class TwiPonAppClass
        Public user_name As String = ""
        Public user_pass As String = ""
        Public sound As String = "0"
        Public sound_fnm As String = ""
        Public log_opt As String = "0"
        Public notify_opt As String = "1"
        Public cellAuto_opt As String = "0"
        Public font_rHeight As String = "90"
        Public font_Size As String = "9"
        Public font_family As String = "ＭＳ ゴシック"
        Public font_BackColor_R As String = "255"
        Public font_BackColor_G As String = "255"
        Public font_BackColor_B As String = "255"
        Public font_ForeColor_R As String = "0"
        Public font_ForeColor_G As String = "0"
        Public font_ForeColor_B As String = "0"
    End Class

End Class
