' Plain data holder with an Int64 ID and twenty-three String properties, with no behavior; an
' unset ID reads as 0 and unset Strings as Nothing.
Namespace QuateZa
Public Class GarveraMogeyat
    Public Property ID As Int64
    ''' <summary>
    ''' DateElam, Sdate, Stime, Edate and Etime are typed String, so nothing here parses, orders or
    ''' checks their content.
    ''' </summary>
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
End Namespace
