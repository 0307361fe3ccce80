''' <summary>
''' Message texts shared by the online inquiry windows.
''' </summary>
Public Class ResStri
    ''' <summary>Put before the service's own error text.</summary>
    Public Const BarqarNashodAinternet As String = "ارتباط با سامانه برقرار نشد: "
End Class
