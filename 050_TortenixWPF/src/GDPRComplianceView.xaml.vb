''' <summary>
''' The base class comes from the markup-generated partial class, so no Inherits is written here.
''' </summary>
Public Class GDPRComplianceView

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

End Class
