' Stand-in for Telerik UI for WPF (assembly Telerik.Windows.Data), written from the Formation parts' use of it.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.telerik.com/2008/xaml/presentation", "Telerik.Windows.Data")>
