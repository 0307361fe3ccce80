' Holds one flat record as a class made only of auto-implemented public read-write properties,
' with no methods or checks, so any code can fill or read its members in any order.
Namespace Global.QuateZa
Public Class Sp_el_havale_Result
    Public Property ID As Long
    ''' <summary>
    ''' Nullable Byte, so an absent value stays Nothing instead of turning into 0.
    ''' </summary>
    Public Property AnyType As Byte?
    Public Property AnbCode As String
    Public Property KarteHooshmandRanandeh As String
    Public Property NameRanande As String
    Public Property FamilyRanande As String
    Public Property MobileRanande As String
    Public Property KartHooshmandNavgan As String
    Public Property CityNavgan As String
    Public Property NameVasile As String
    Public Property NameBargir As String
    ''' <summary>
    ''' Nullable Integer, while the plate number on the next line is a String, so the two plate
    ''' parts use different types.
    ''' </summary>
    Public Property BargirPlateSerial As Integer?
    Public Property BargirPlateNo As String
    Public Property ShomareSanad As String
    ''' <summary>
    ''' Kept as a String, so this class does no date or time parsing or validation.
    ''' </summary>
    Public Property TarikheSanad As String
    Public Property Saat As String
    Public Property ShomareMelliFerestandeh As String
    Public Property NameFerestandeh As String
    Public Property FamileFerestandeh As String
    Public Property CityFerestandeh As String
    Public Property CodePostiFerestandeh As String
    Public Property ShomareMelliGirandeh As String
    Public Property NameGirandeh As String
    Public Property FamileGirandeh As String
    Public Property CityGirandeh As String
    Public Property CodeAnbarGirandeh As String
    ''' <summary>
    ''' Nullable Integer; Nothing and 0 remain distinct.
    ''' </summary>
    Public Property CodeMaghsad As Integer?
    Public Property CodePostiMaghsad As String
    Public Property AdreseMaghsad As String
    Public Property CodeMabdaa As Integer?
    Public Property FieldCodeRahgiriHavale As String
    Public Property FieldVaziatJari As String
    Public Property FieldBijak As String
    ''' <summary>
    ''' Nullable Boolean with three states: True, False, or Nothing when unset.
    ''' </summary>
    Public Property EbtalSazman As Boolean?
    Public Property HavaleBargashti As Boolean?
    Public Property DriverPassword As String
    Public Property NavganPassword As String
    Public Property govahinameDriver As String
    Public Property addressmabda As String
End Class
End Namespace
