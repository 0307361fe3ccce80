' Stand-in for Xceed.Wpf.Toolkit.BusyIndicator (Xceed's Extended WPF Toolkit, not served by any registry):
' a ContentControl that lays a shaded panel showing BusyContent over its content while IsBusy is True.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup

Namespace Xceed.Wpf.Toolkit
    Public Class BusyIndicator
        Inherits ContentControl

        Public Shared ReadOnly IsBusyProperty As DependencyProperty =
            DependencyProperty.Register("IsBusy", GetType(Boolean), GetType(BusyIndicator), New PropertyMetadata(False))
        ''' <summary>
        ''' BusyContent defaults to Nothing here, so the overlay's white box stays empty until
        ''' content is set, unlike Xceed's BusyIndicator, whose default busy content is the text
        ''' "Please wait...".
        ''' </summary>
        Public Shared ReadOnly BusyContentProperty As DependencyProperty =
            DependencyProperty.Register("BusyContent", GetType(Object), GetType(BusyIndicator), New PropertyMetadata(Nothing))

        Private Shared ReadOnly BusyTemplate As ControlTemplate = CType(XamlReader.Parse(
            "<ControlTemplate xmlns='http://schemas.microsoft.com/winfx/2006/xaml/presentation' " &
            "xmlns:x='http://schemas.microsoft.com/winfx/2006/xaml' xmlns:t='clr-namespace:Xceed.Wpf.Toolkit;assembly=Xceed.Wpf.Toolkit' " &
            "TargetType='{x:Type t:BusyIndicator}'>" &
            "<Grid><ContentPresenter/>" &
            "<Border Name='Overlay' Background='#80000000' Visibility='Collapsed'>" &
            "<Border Background='White' BorderBrush='Gray' BorderThickness='1' Padding='12' HorizontalAlignment='Center' VerticalAlignment='Center'>" &
            "<ContentPresenter Content='{TemplateBinding BusyContent}'/>" &
            "</Border></Border></Grid>" &
            "<ControlTemplate.Triggers><Trigger Property='IsBusy' Value='True'>" &
            "<Setter TargetName='Overlay' Property='Visibility' Value='Visible'/></Trigger></ControlTemplate.Triggers>" &
            "</ControlTemplate>"), ControlTemplate)

        Public Sub New()
            Template = BusyTemplate
        End Sub

        Public Property IsBusy As Boolean
            Get
                Return CBool(GetValue(IsBusyProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsBusyProperty, value)
            End Set
        End Property

        Public Property BusyContent As Object
            Get
                Return GetValue(BusyContentProperty)
            End Get
            Set(value As Object)
                SetValue(BusyContentProperty, value)
            End Set
        End Property
    End Class
End Namespace
