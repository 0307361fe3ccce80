' Stand-in for Microsoft's WPF Toolkit of 2008 (WPFToolkit, not served by any registry): maps the
' toolkit's XAML namespace onto the stand-in's controls.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.microsoft.com/wpf/2008/toolkit", "Microsoft.Windows.Controls")>
