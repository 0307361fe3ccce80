''' <summary>
''' Plain data record: an integer key, string fields for names, a date range, a contract number and
''' a percentage, plus three nullable Boolean flags where unset stays distinct from false.
''' </summary>
Public Class TarifBime
    Public Property Id As Integer
    Public Property Id_bime As String
    Public Property NameBime As String
    Public Property Tarikh_Az As String
    Public Property Tarikh_Ta As String
    Public Property ShomareGharardad As String
    Public Property Mohasebe_ArzeshKala As System.Nullable(Of Boolean)
    Public Property Mohasebe_DarsadKeraye As System.Nullable(Of Boolean)
    Public Property DarsadKeraye As String
    Public Property Vaziat As System.Nullable(Of Boolean)
End Class
