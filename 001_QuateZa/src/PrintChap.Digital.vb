' Both entry points pass id and status unchanged to DasteSystemi.PrintDastei_Digital1, each adding
' its own fixed third argument.
Partial Public Class PrintChap

    Public Shared Sub Digital1(id As String, status As String)
        DasteSystemi.PrintDastei_Digital1(id, status, "ChapNobat1")
    End Sub

    ''' <summary>
    ''' This calls the same method as Digital1 and differs only in passing "ChapNobat2".
    ''' </summary>
    Public Shared Sub Digital2(id As String, status As String)
        DasteSystemi.PrintDastei_Digital1(id, status, "ChapNobat2")
    End Sub
End Class
