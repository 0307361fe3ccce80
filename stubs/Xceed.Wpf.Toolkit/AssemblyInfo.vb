' Stand-in for Xceed's Extended WPF Toolkit (Xceed.Wpf.Toolkit, not served by any registry): maps the
' toolkit's XAML namespace onto the stand-in's controls.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.xceed.com/wpf/xaml/toolkit", "Xceed.Wpf.Toolkit")>
<Assembly: XmlnsPrefix("http://schemas.xceed.com/wpf/xaml/toolkit", "xctk")>
