' Stands in for the diagram control of the commercial WPF control library (Infragistics.Controls.Charts.XamDiagram),
' which can't be had: a control that draws nothing.

Namespace Infragistics.Controls.Charts

    Public Class XamDiagram
        Inherits Control
    End Class

End Namespace
