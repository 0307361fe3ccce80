''' <summary>
''' Plain record with no logic: TarikhDaryaft is held as text, while TarikhDaryaftEn and Vaziat are
''' nullable and stay Nothing until set.
''' </summary>
Public Class BarnameMasrafi
    Public Property Id As Long
    Public Property Shomare1 As String
    Public Property Shomare2 As String
    Public Property Serial As String
    Public Property TarikhDaryaft As String
    Public Property TarikhDaryaftEn As Date?
    Public Property Vaziat As Boolean?
End Class
