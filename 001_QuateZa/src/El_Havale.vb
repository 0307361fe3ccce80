''' <summary>
''' Holds one record as a flat set of auto-implemented properties with no logic or validation, so a
''' new instance starts with ID at 0 and every String and nullable field at Nothing.
''' </summary>
Public Class El_Havale
    Public Property ID As Long
    ''' <summary>
    ''' Nullable, so Nothing stays distinct from 0; reading Value while HasValue is False throws
    ''' InvalidOperationException.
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
    ''' Nullable like the other Integer? fields, so a missing number is Nothing rather than 0.
    ''' </summary>
    Public Property BargirPlateSerial As Integer?
    Public Property BargirPlateNo As String
    Public Property ShomareSanad As String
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
    Public Property CodeMaghsad As Integer?
    Public Property CodePostiMaghsad As String
    Public Property AdreseMaghsad As String
    Public Property CodeMabdaa As Integer?
    Public Property FieldCodeRahgiriHavale As String
    Public Property FieldVaziatJari As String
    Public Property FieldBijak As String
    ''' <summary>
    ''' Three-state flag: True, False or Nothing; in a VB If test, Nothing behaves like False, the
    ''' same as for HavaleBargashti below.
    ''' </summary>
    Public Property EbtalSazman As Boolean?
    Public Property HavaleBargashti As Boolean?
    Public Property DriverPassword As String
    Public Property NavganPassword As String
    Public Property govahinameDriver As String
    Public Property addressmabda As String


End Class
