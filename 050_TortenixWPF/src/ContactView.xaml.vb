Imports Tortenix.Core.WPF

''' <summary>
''' The role pivot headers are declared in markup; nothing is created here.
''' </summary>
Public Class ContactView
  Inherits UserControlBaseView
#Region "Constructors"

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

#End Region

End Class
