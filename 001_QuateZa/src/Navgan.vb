''' <summary>
''' Holds one record's values as auto-implemented read-write properties, with no logic, validation
''' or calls between members. Id is an Integer that starts at 0. MakhsoosSherkat and Status are
''' nullable Booleans, so Nothing stays distinct from False. Every other property is a String that
''' starts as Nothing and keeps whatever text is assigned, including empty text. Callers must parse
''' or check any of these strings themselves.
''' </summary>
Public Class Navgan
    Public Property Id As Integer
    Public Property OldGUID As String
    Public Property CartHooshmand As String
    Public Property VasileName As String
    Public Property IDVasileName As String
    Public Property TarikhsodoorKart As String
    Public Property ShomarePelak As String
    Public Property ShomareSerial As String

    Public Property MahalShomareGozari As String
    Public Property CodeMahalShomareGozari As String

    Public Property SalSakht As String

    Public Property TarikhSodoorKartMoayene As String
    Public Property TarikhEtebarMoayene As String
    Public Property ShahrSodoorMoayene As String
    Public Property ShomareSerialMoayene As String

    Public Property ShomareBime As String
    Public Property EtebarBime As String


    Public Property MobileMalek As String

    Public Property VIN As String
    Public Property CodeEkhtesasi As String
    Public Property ColorNavgan As String
    Public Property TozihatEnzebati As String
    Public Property AkharinEstelam As String
    Public Property NoveNavgan As String

    Public Property MakhsoosSherkat As Boolean?
    Public Property Status As Boolean?

    Public Property ShomarePelakBargir As String
    Public Property ShomareSerialBargir As String
    Public Property MahalShomareGozariBargir As String
    Public Property CodeMahalShomareGozariBargir As String

    Public Property TypeBargir_Id As String
    Public Property TypeBargir As String

    Public Property YadaHooshmand As String
    Public Property YadakPelack As String
    Public Property YadakSerial As String
    Public Property YadakMahalShomaregozari As String
    Public Property YadakCodeMahalShomaregozari As String


End Class
