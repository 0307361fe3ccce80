' Folder of the report templates under the program folder, read by PrintChap.FooladPrintNew (template and
' localization file).
Public Module Resurces
    Public Const reportPath As String = "Reports\"
End Module
