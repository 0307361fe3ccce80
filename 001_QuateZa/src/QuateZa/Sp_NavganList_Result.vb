' Holds one record as a flat set of auto-implemented properties with no behavior, so the code that
' fills or reads it does any conversion or checking.
Namespace QuateZa
Public Class Sp_NavganList_Result
    ''' <summary>
    ''' Id is the only non-nullable value type here, so a new instance holds 0 in it while every
    ''' String property starts as Nothing.
    ''' </summary>
    Public Property Id As Int32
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
    ''' <summary>
    ''' Nullable(Of Boolean) gives these two flags a third state, Nothing, distinct from False, so
    ''' read them through HasValue or GetValueOrDefault.
    ''' </summary>
    Public Property MakhsoosSherkat As System.Nullable(Of Boolean)
    Public Property Status As System.Nullable(Of Boolean)
    Public Property ShomarePelakBargir As String
    Public Property ShomareSerialBargir As String
    Public Property MahalShomareGozariBargir As String
    Public Property CodeMahalShomareGozariBargir As String
    ''' <summary>
    ''' This identifier is a String, unlike Id, so comparisons on it are textual.
    ''' </summary>
    Public Property TypeBargir_Id As String
    Public Property TypeBargir As String
    Public Property YadaHooshmand As String
    Public Property YadakPelack As String
    Public Property YadakSerial As String
    Public Property YadakMahalShomaregozari As String
    Public Property YadakCodeMahalShomaregozari As String

End Class
End Namespace
