' Stands in for the property grid of the commercial WPF control library (Infragistics.Controls.Editors.XamPropertyGrid),
' which can't be had: 052's DesignElementPropertyGridView places one by name and calls no member of it.

Namespace Infragistics.Controls.Editors

    ''' <summary>The property grid of the report designer's element view: a plain control.</summary>
    Public Class XamPropertyGrid
        Inherits Control

    End Class

End Namespace
