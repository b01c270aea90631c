' Hosts a view model on a WPF dashboard view, handing it in through SetDataContext and assigning
' it on the UI thread even when called from another thread. Clear routes to Dispose, which only
' sets a flag. SetTaskPanel ignores its content.
Imports System.ComponentModel
Imports Infragistics.Controls.Charts
Imports System.Windows.Controls.Primitives
Imports Infragistics.Documents.Excel
Imports Infragistics.Windows.DataPresenter.ExcelExporter
Imports Tortenix.Xperios.Client.Services
Imports Tortenix.Xperios.Core.Queries
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports System.Text.Json

Public Class DashboardView
    Implements IContentContainerView, IDisposable, IDisplayPanelChild


    Public Sub SetTaskPanel(Content As Object) Implements IContentContainerView.SetTaskPanel
    End Sub
    Public Sub Clear() Implements IContentContainerView.Clear
        ' Clearing the container ends in the same Dispose path, so Clear and Dispose have the same
        ' effect.
        Me.Dispose()
    End Sub


    Public Sub New()
        InitializeComponent()

        ' This call is required by the designer.
    End Sub


    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub
#End Region
    Public Sub SetDataContext(ViewModel As Object) Implements IDisplayPanelChild.SetDataContext

        ' WPF elements may only be touched by their owning thread, so a call from another thread
        ' is re-run synchronously through the Dispatcher.
        If Not Dispatcher Is Nothing AndAlso Not Dispatcher.CheckAccess() Then
            Dispatcher.Invoke(Sub()
                                  SetDataContext(ViewModel)
                              End Sub)
        Else
            DataContext = ViewModel
        End If

    End Sub
End Class
