''' <summary>
''' Plain record of an insurance company's fields, all held as text, with no logic.
''' </summary>
Public Class InsuranceCompany
    Public Property Id As String
    Public Property Ename As String
    Public Property Fname As String
    Public Property WebServiceAddress As String
    Public Property ModifyDate As String
End Class
