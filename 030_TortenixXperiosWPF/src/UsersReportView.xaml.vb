Imports Tortenix.Xperios.ViewModels
Imports System.Windows.Controls

Public Class UsersReportView
    Inherits PrintBaseView

    ''' <summary>
    ''' The constructor never sets this, so it stays Nothing until a caller assigns it.
    ''' </summary>
    Public UsersReportViewModel As UsersReportViewModel

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
