' Stand-in for Telerik UI for WPF (assembly Telerik.Windows.Controls.ImageEditor), written from the Formation parts' use of it.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.telerik.com/2008/xaml/presentation", "Telerik.Windows.Controls")>
<Assembly: XmlnsDefinition("http://schemas.telerik.com/2008/xaml/presentation", "Telerik.Windows.Media.Imaging")>
<Assembly: XmlnsDefinition("http://schemas.telerik.com/2008/xaml/presentation", "Telerik.Windows.Media.Imaging.Tools")>
<Assembly: XmlnsDefinition("http://schemas.telerik.com/2008/xaml/presentation", "Telerik.Windows.Media.Imaging.ImageEditorCommands.RoutedCommands")>
<Assembly: XmlnsPrefix("http://schemas.telerik.com/2008/xaml/presentation", "telerik")>
