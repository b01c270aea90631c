' Stands in for the XAML namespace mappings of the commercial WPF control library (Infragistics WPF): each of the
' library's XAML namespace URIs that the program's XAML names maps onto the CLR namespaces of this stand-in.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml", "Infragistics")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml", "Infragistics.Controls.Charts")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml", "Infragistics.Controls.Grids")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml", "Infragistics.Controls.Editors")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml", "Infragistics.Olap.FlatData")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml", "Infragistics.Windows.DataPresenter")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml", "Infragistics.Windows.Editors")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml", "Infragistics.Windows.Controls")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml/wpf", "Infragistics.Windows.DataPresenter")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml/wpf", "Infragistics.Windows.Editors")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml/wpf", "Infragistics.Windows.Controls")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml/datapresenter", "Infragistics.Windows.DataPresenter")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml/editors", "Infragistics.Windows.Editors")>
<Assembly: XmlnsDefinition("http://schemas.infragistics.com/xaml/charts", "Infragistics.Controls.Charts")>
<Assembly: XmlnsDefinition("http://infragistics.com/DataPresenter", "Infragistics.Windows.DataPresenter")>
<Assembly: XmlnsDefinition("http://infragistics.com/Editors", "Infragistics.Windows.Editors")>
<Assembly: XmlnsDefinition("http://infragistics.com/Windows", "Infragistics.Windows.Controls")>
