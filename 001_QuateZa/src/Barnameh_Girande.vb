''' <summary>
''' Plain record: ID is required, while ParentID and BarnamehID are nullable, so a row may exist
''' without either link. Every other field, including CodePosti, CodeMelli, CodeCity and OstanCode,
''' is kept as a string.
''' </summary>
Public Class Barnameh_Girande
    Public Property ID As Long
    Public Property ParentID As Long?
    Public Property BarnamehID As Long?
    Public Property Name As String
    Public Property Family As String
    Public Property City As String
    Public Property CodeCity As String
    Public Property CityFari As String
    Public Property Address As String
    Public Property CodePosti As String
    Public Property CodeMelli As String
    Public Property Tel As String
    Public Property Mobile As String
    Public Property CodeAnbar As String
    Public Property SazmanName As String
    Public Property SazmanFamily As String
    Public Property SazmanAddress As String
    Public Property email As String
    Public Property OstanCode As String
    Public Property OstanName As String
End Class
