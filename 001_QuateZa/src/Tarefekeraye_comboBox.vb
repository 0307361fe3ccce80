''' <summary>
''' The Tag values with which Kala_form is opened for a pick. NoeKala, the mode that also returns a
''' sub-goods row, is "0" because the bill's goods dialogs send "0" and False (which equals "0").
''' </summary>
Public NotInheritable Class Tarefekeraye_comboBox
    Public Const NoeKala As String = "0"
    Public Const tarefe_keraye As String = "1"
    Public Const elamat As String = "2"
End Class
