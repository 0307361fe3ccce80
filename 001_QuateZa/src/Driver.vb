''' <summary>
''' Holds one set of values as public auto-implemented properties with no logic of its own, so every
''' value is stored exactly as assigned and nothing is checked or parsed.
''' </summary>
Public Class Driver
    ''' <summary>
    ''' An Integer defaults to 0, so an unset ID reads the same as an assigned 0.
    ''' </summary>
    Public Property ID As Integer
    Public Property OldGUID As String
    Public Property ShomareHooshmand As String
    Public Property CodeMelli As String
    Public Property ShomareParvande As String
    Public Property Name As String
    Public Property Family As String
    Public Property FatherName As String
    ''' <summary>
    ''' Kept as a String like the other text fields, so no format is enforced here.
    ''' </summary>
    Public Property TarikhTavalod As String
    Public Property ShahrMahalTavalod As String
    Public Property ShomareShenasname As String
    Public Property MahalSodoorShenasname As String
    Public Property ShahrMahalSokoonat As String
    Public Property codeShahrMahalSokoonat As String
    Public Property Address As String
    Public Property Tel As String
    Public Property TypeDriver As String
    Public Property TypeGavahiname As String
    Public Property SodoorCartHooshmand As String
    Public Property PayanEtebarCartHooshmand As String
    Public Property CodeCartSalamat As String
    Public Property TarikhEtebarKartSalamat As String
    Public Property ShomareBime As String
    Public Property ShobeBime As String
    Public Property EstelamVaziat As String
    ''' <summary>
    ''' Nullable allows three states: Nothing stays distinct from False until a value is assigned.
    ''' </summary>
    Public Property MakhsoosSherkat As System.Nullable(Of Boolean)
    Public Property Enzebati As String
    Public Property Status As System.Nullable(Of Boolean)
    ''' <summary>
    ''' Auto-properties hold the assigned array reference, defaulting to Nothing, and the getter
    ''' returns that same array.
    ''' </summary>
    Public Property Img_sazman As Byte()
    Public Property Img_WebCam As Byte()
    Public Property Img_Emza As Byte()
    Public Property Img_AsarAngosht As Byte()
    Public Property ShomareGavahiname As String
    Public Property MahalSodoorGavahiname As String
    Public Property Codeshahrsodoorgavahiname As String
    Public Property ShomareMobile As String
    Public Property ShabaBanki As String
    Public Property BankName As String
    Public Property ShomareCartBanki As String
    Public Property BankCartBanki As String
End Class
