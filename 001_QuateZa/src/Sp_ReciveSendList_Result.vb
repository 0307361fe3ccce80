''' <summary>
''' Plain row of auto-implemented properties: a Long ID and ten String fields, Name through City,
''' with no logic or validation.
''' </summary>
Public Class Sp_ReciveSendList_Result
    Public Property ID As Long
    Public Property Name As String
    Public Property Family As String
    Public Property NameSazmani As String
    Public Property FamilySazmani As String
    Public Property AdressSazmani As String
    Public Property CodePosti As String
    Public Property CodeAnbar As String
    Public Property CodeMS As String
    Public Property CodeCity As String
    Public Property City As String
End Class
