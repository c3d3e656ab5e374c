' Stand-in for Telerik UI for WPF (the rich text box and its document model), written from the Formation parts' use of it.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.telerik.com/2008/xaml/presentation", "Telerik.Windows.Controls")>
<Assembly: XmlnsDefinition("http://schemas.telerik.com/2008/xaml/presentation", "Telerik.Windows.Documents.Model")>
<Assembly: XmlnsPrefix("http://schemas.telerik.com/2008/xaml/presentation", "telerik")>
