''' <summary>
''' Declares no properties or methods, so instances carry no data of their own.
''' </summary>
Public Class Sp_DriverList_Result
End Class
