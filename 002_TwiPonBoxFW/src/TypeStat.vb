''' <summary>
''' Groups plain data holders as nested classes with only public String fields and no methods; every
''' field starts with a value, empty text or "0" for stat, so a new instance holds no Nothing until
''' code assigns one.
''' </summary>
Public Class TypeStat

    Public Class clsCM001

        ''' <summary>
        ''' stat begins as "0" here and in clsJA009 and clsJA011, unlike the other fields, which
        ''' begin empty.
        ''' </summary>
        Public stat As String = "0"

    End Class

    '=============================================================================================================================
    Public Class clsJA006
        Public ret As String = ""
        Public ct_num As String = ""
        Public ct_num24 As String = ""
        Public msg As String = ""
        Public sys_name As String = ""
    End Class

    Public Class clsJA007
        Public ret As String = ""
        Public ct_num24 As String = ""
        Public msg As String = ""
        Public sys_name As String = ""
    End Class

    Public Class clsJA005

        ''' <summary>
        ''' Six numbered slots, all starting empty.
        ''' </summary>
        Public s_JA008_01 As String = ""
        Public s_JA008_02 As String = ""
        Public s_JA008_03 As String = ""
        Public s_JA008_04 As String = ""
        Public s_JA008_05 As String = ""
        Public s_JA008_06 As String = ""

    End Class

    Public Class clsJA009
        Public title As String = ""
        Public link As String = ""
        Public description As String = ""
        Public pubDate As String = ""
        Public stat As String = "0"
    End Class

    Public Class clsJA011
        Public title As String = ""
        Public item_title As String = ""
        Public item_link As String = ""
        Public item_description As String = ""
        Public item_pubDate As String = ""
        Public stat As String = "0"
    End Class

End Class
