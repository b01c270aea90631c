''' <summary>
''' The module checkboxes are declared in markup; the base class comes from its generated partial.
''' </summary>
Public Class LicenceManagerView

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

End Class
