' Stand-in for MaterialDesignThemes.Wpf.PackIcon and PackIconKind (Material Design in XAML, not served
' by any registry). The toolkit draws each kind from its own icon data, which the stand-in lacks: it
' keeps the Kind it is given and draws nothing.
Imports System.Windows
Imports System.Windows.Controls

Namespace MaterialDesignThemes.Wpf
    Public Enum PackIconKind
        Badge
        Key
        List
        NoEntry
        Note
    End Enum

    Public Class PackIcon
        Inherits Control

        Public Shared ReadOnly KindProperty As DependencyProperty =
            DependencyProperty.Register("Kind", GetType(PackIconKind), GetType(PackIcon), New PropertyMetadata(PackIconKind.Badge))

        Public Property Kind As PackIconKind
            Get
                Return CType(GetValue(KindProperty), PackIconKind)
            End Get
            Set(value As PackIconKind)
                SetValue(KindProperty, value)
            End Set
        End Property
    End Class
End Namespace
