' Stands in for the XAML namespace mappings of the commercial WPF control library (Infragistics WPF) that the V5
' views (050) name besides those of XmlnsDefinitions.vb.
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://infragistics.com/Schedules", "Infragistics.Controls.Schedules")>
