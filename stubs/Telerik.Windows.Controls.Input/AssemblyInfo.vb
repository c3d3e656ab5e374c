' Stand-in for Telerik UI for WPF (assembly Telerik.Windows.Controls.Input), written from the Formation parts' use of it.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.telerik.com/2008/xaml/presentation", "Telerik.Windows.Controls")>
<Assembly: XmlnsDefinition("http://schemas.telerik.com/2008/xaml/presentation", "Telerik.Windows.Controls.MaskedInput")>
<Assembly: XmlnsPrefix("http://schemas.telerik.com/2008/xaml/presentation", "telerik")>
