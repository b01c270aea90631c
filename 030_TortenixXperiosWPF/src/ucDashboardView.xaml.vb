' Code-behind for a user control that serves as a content container and display panel child. Clear
' goes through Dispose, and SetDataContext marshals itself onto the control's dispatcher thread
' before binding.
Imports System.Threading
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.WPF


Public Class ucDashboardView : Inherits Tortenix.Core.WPF.UserControlBaseView
    Implements IContentContainerView
    Implements IDisposable
    Implements IDisplayPanelChild

#Region "interface"
    ''' <summary>
    ''' Accepts the content without using it.
    ''' </summary>
    Public Sub SetTaskPanel(Content As Object) Implements IContentContainerView.SetTaskPanel

    End Sub
#End Region

    Public Sub Clear() Implements IContentContainerView.Clear
        Dispose()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        ' Set on every call while Dispose(disposing) does nothing else, so repeated Clear or
        ' Dispose calls change nothing.
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub
#End Region

#Region "Make Sure Databinding Occurs on UI Thread"
    Public Sub SetDataContext(ViewModel As Object) Implements IDisplayPanelChild.SetDataContext
        ' Off the UI thread, the method re-enters itself through a blocking Dispatcher.Invoke so
        ' DataContext is set on the owning thread. The Return keeps the off-thread call from
        ' assigning it as well.
        If Not Dispatcher Is Nothing AndAlso Not Dispatcher.CheckAccess() Then
            Dispatcher.Invoke(Sub() SetDataContext(ViewModel))
            Return
        End If

        DataContext = ViewModel
    End Sub
#End Region


End Class
