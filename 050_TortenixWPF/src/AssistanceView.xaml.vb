Imports Tortenix.Core.WPF

''' <summary>
''' Layout lives in the markup; InitializeComponent builds the list box before any use.
''' </summary>
Public Class AssistanceView
  Inherits UserControlBaseView

#Region "Constructors"

  Public Sub New()
    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

#End Region

End Class
