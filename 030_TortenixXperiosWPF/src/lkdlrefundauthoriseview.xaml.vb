Imports Tortenix.Xperios.ViewModels
Public Class LKDLRefundAuthoriseView
    Inherits LKBaseView
    ''' <summary>
    ''' LKGrid and lkListBox are set only once InitializeComponent has run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
