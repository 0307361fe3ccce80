Namespace Class_All
    ''' <summary>
    ''' Ids of the two SettingPrint rows: the goods layout and the fuel layout. They are the Ids that
    ''' PrintChap.BARNAMEHRASMIPRINT reads (by CompanyInf.IsKala), so what SettingPrint_form saves is
    ''' what the print uses.
    ''' </summary>
    Public NotInheritable Class EnumReport
        Public Const Factor_Kala As String = "kala"
        Public Const Factor_Nafti As String = "nafti"
    End Class
End Namespace
