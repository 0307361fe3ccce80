''' <summary>
''' Plain data holder with a Long ID and eight String properties, so values such as ModifyDate are
''' kept as text.
''' </summary>
Public Class Kala

    Public Property Code As String
    Public Property name As String
    Public Property Comment As String
    Public Property ModifyDate As String
    Public Property IranCode As String
    Public Property Parakandege As String
    Public Property ID As Long
    Public Property elambar_ostan As String

    Public Property DarsadHaghSazmanAzKerayePaye As String
End Class
