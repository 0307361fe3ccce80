''' <summary>
''' Holds a Long ID, a Long ParentId and eight String properties, with no behaviour; nothing in the
''' class checks ParentId against any other record.
''' </summary>
Public Class GarveraMogheyat_Kala
    Public Property ID As Long

    Public Property ParentId As Long

    Public Property kargozar As String

    Public Property tedadkala As String

    Public Property ShSefaresh As String

    Public Property ShItem As String

    Public Property zekhamat As String

    Public Property arz As String

    Public Property tool As String

    Public Property AdamTakhliye As String

End Class
