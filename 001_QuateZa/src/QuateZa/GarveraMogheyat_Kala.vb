' Plain data holder with an Int64 ID, an Int64 ParentId and eight String properties.
Namespace QuateZa
Public Class GarveraMogheyat_Kala
    Public Property ID As Int64
    ''' <summary>
    ''' Typed Int64 like ID; nothing here checks that it refers to an existing record.
    ''' </summary>
    Public Property ParentId As Int64
    Public Property kargozar As String
    Public Property tedadkala As String
    Public Property ShSefaresh As String
    Public Property ShItem As String
    Public Property zekhamat As String
    Public Property arz As String
    Public Property tool As String
    Public Property AdamTakhliye As String
End Class
End Namespace
