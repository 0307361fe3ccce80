''' <summary>
''' Carries one row of query results as plain properties: a Long ID and text fields, including
''' dates, times, counts and weights stored as strings. It holds no logic or validation, so callers
''' must parse the numeric-looking or date-like values themselves before using them in calculations
''' or comparisons.
''' </summary>
Public Class Sp_GarveraMogeyat_Result
    Public Property ID As Long
    Public Property DateElam As String
    Public Property ajanscode As String
    Public Property ShMogeyat As String
    Public Property LinkNormal As String
    Public Property Sdate As String
    Public Property Stime As String
    Public Property Edate As String
    Public Property Etime As String
    Public Property maghsadcode As String
    Public Property maghsadname As String
    Public Property mekanizm As String
    Public Property MekanizmSharh As String
    Public Property vaznkol As String
    Public Property Pooshesh As String
    Public Property NoeMehvar As String
    Public Property tedadkol As String
    Public Property HotOrCold As String
    Public Property HotOrColdSharh As String
    Public Property saloon As String
    Public Property mahsoolcode As String
    Public Property MahsoolSharh As String
    Public Property Comment As String
    Public Property Kh_Saloon As String
End Class
