''' <summary>
''' Plain record of seven String properties, Modifydate included, so codes and dates are kept as
''' text with no parsing or validation here.
''' </summary>
Public Class Cities
    Public Property Code As String
    Public Property Name As String
    Public Property anbarcode As String
    Public Property comment As String
    Public Property ostancode As String
    Public Property ostanname As String
    Public Property Modifydate As String


End Class
