' Stand-in for MaterialDesignThemes.Wpf.HintAssist (Material Design in XAML, not served by any
' registry): the attached Hint property, kept on the element it is set on.
Imports System.Windows

Namespace MaterialDesignThemes.Wpf
    Public NotInheritable Class HintAssist
        Public Shared ReadOnly HintProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("Hint", GetType(Object), GetType(HintAssist), New PropertyMetadata(Nothing))

        Public Shared Function GetHint(element As DependencyObject) As Object
            Return element.GetValue(HintProperty)
        End Function

        Public Shared Sub SetHint(element As DependencyObject, value As Object)
            element.SetValue(HintProperty, value)
        End Sub
    End Class
End Namespace
