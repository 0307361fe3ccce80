' Stand-in for the Material Design in XAML toolkit (MaterialDesignThemes.Wpf, not served by any
' registry): maps the toolkit's XAML namespace onto the stand-in's types.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://materialdesigninxaml.net/winfx/xaml/themes", "MaterialDesignThemes.Wpf")>
