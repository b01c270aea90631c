Imports Tortenix.ViewModels
Imports Tortenix.Core.WPF
Imports System.Windows

Partial Public Class LKUserView
    Inherits LKBaseView

#Region " Initialize "
    ''' <summary>
    ''' txtSearchText, AdditionalFilterArea and lkListBox are only set once InitializeComponent
    ''' has run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

End Class
