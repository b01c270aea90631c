Imports Infragistics.Windows.DataPresenter.Events

Partial Public Class winStudyMemberEdit
    Inherits Tortenix.Core.WPF.WindowBase

#Region " Constructor "

    ''' <summary>
    ''' InitializeComponent must run first so dgItems and dgItemsAvailable exist.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

End Class
