Imports Tortenix.Core.WPF

''' <summary>
''' The centre panel comes from markup and is empty until content is assigned.
''' </summary>
Public Class DataImportView
  Inherits UserControlBaseView
#Region "Constructors"

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

#End Region

End Class
