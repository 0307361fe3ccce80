''' <summary>
''' Two logic-free property bags. Each pairs code and name fields for Mabda, Maghsad and Bargir,
''' with Keraye held as text.
''' </summary>
Public Class TarefeKeraye
    Public Property Id As Long
    Public Property CodeShahrMabda As String
    Public Property EsmShahrMabda As String
    Public Property CodeShahrMaghsad As String
    Public Property EsmShahrMaghsad As String
    Public Property CodeBargir As String
    Public Property EsmBargir As String
    Public Property Keraye As String
End Class
''' <summary>
''' Repeats TarefeKeraye and adds a CodeKala/EsmKala pair. The two share no base type.
''' </summary>
Public Class TarefeKeraye2
    Public Property Id As Long
    Public Property CodeShahrMabda As String
    Public Property EsmShahrMabda As String
    Public Property CodeShahrMaghsad As String
    Public Property EsmShahrMaghsad As String
    Public Property CodeBargir As String
    Public Property EsmBargir As String
    Public Property CodeKala As String
    Public Property EsmKala As String
    Public Property Keraye As String
End Class
