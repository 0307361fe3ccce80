' Holds one record as auto-implemented properties with no behaviour, validation or defaults of its
' own, so outside code sets and reads every value.
Imports System

Namespace QuateZa
Partial Public Class El_Havale
    ''' <summary>
    ''' ID is the only non-nullable number, so it reads 0 until assigned.
    ''' </summary>
    Public Property ID As Long
    ''' <summary>
    ''' Nullable types let a missing value stay Nothing instead of becoming 0 or False.
    ''' </summary>
    Public Property AnyType As Nullable(Of Byte)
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
    ''' The plate serial is a nullable integer, while the plate number is free text.
    ''' </summary>
    Public Property BargirPlateSerial As Nullable(Of Integer)
    Public Property BargirPlateNo As String
    Public Property ShomareSanad As String
    ''' <summary>
    ''' The date and time are plain strings, so nothing here checks their format or range.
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
    ''' The destination and origin codes are nullable integers, while the postal codes and addresses
    ''' beside them are strings.
    ''' </summary>
    Public Property CodeMaghsad As Nullable(Of Integer)
    Public Property CodePostiMaghsad As String
    Public Property AdreseMaghsad As String
    Public Property CodeMabdaa As Nullable(Of Integer)
    Public Property FieldCodeRahgiriHavale As String
    Public Property FieldVaziatJari As String
    Public Property FieldBijak As String
    ''' <summary>
    ''' These two flags have three states: True, False, or Nothing when unknown.
    ''' </summary>
    Public Property EbtalSazman As Nullable(Of Boolean)
    Public Property HavaleBargashti As Nullable(Of Boolean)
    Public Property DriverPassword As String
    Public Property NavganPassword As String
    Public Property govahinameDriver As String
    ''' <summary>
    ''' Visual Basic matches member names without regard to case, so the lowercase names here are
    ''' matched the same way as the others.
    ''' </summary>
    Public Property addressmabda As String
End Class
End Namespace
