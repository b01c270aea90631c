Imports Tortenix.Core.WPF

''' <summary>
''' Both radio buttons come from markup and exist only after InitializeComponent runs.
''' </summary>
Public Class rptAuditionPupilListView
  Inherits PrintBaseView

#Region "Constructors"

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

#End Region

End Class
