' Holds one row in auto-implemented properties. barnamehID and KalaParentID are non-nullable
' Longs, sabtnahayi is a Nullable Boolean that may be Nothing, and the rest are Strings.
Partial Public Class Sp_MogheyatDuplicate_Result
    Public Property barnamehID As Long
    Public Property tarikhsodoor As String
    Public Property ShomareBarname As String
    Public Property SerialBarname As String
    Public Property sabtnahayi As Nullable(Of Boolean)
    Public Property KalaParentID As Long
    Public Property NameasliKala As String
    Public Property Namekalafarei As String
    Public Property shmogheyat As String
End Class
