Imports Tortenix.Core.WPF
''' <summary>
''' The markup holds only an empty grid; PrintBaseView supplies the rest.
''' </summary>
Public Class rptActivityHierarchyView
  Inherits PrintBaseView
#Region "Constructors"

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

#End Region

End Class
