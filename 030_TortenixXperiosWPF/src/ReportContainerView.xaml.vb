' Hosts a report by taking a view model as DataContext and a record card control as region
' content, and exposes fixed help tooltip text.
Imports Tortenix.Xperios.ViewModels
Imports System.Windows.Controls

Public Class ReportContainerView
    Inherits UserControl
    Implements IDisplayPanelChild

    Public Sub SetDataContext(ViewModel As Object) Implements IDisplayPanelChild.SetDataContext
        ' When called off the UI thread, it re-runs itself synchronously through
        ' Dispatcher.Invoke, because WPF lets only the owning thread set DataContext.
        If Dispatcher IsNot Nothing AndAlso Dispatcher.CheckAccess = False Then
            Dispatcher.Invoke(Sub() SetDataContext(ViewModel))
        Else
            DataContext = ViewModel
        End If
    End Sub

    ''' <summary>
    ''' This replaces the region's current content, with no thread check.
    ''' </summary>
    Public Sub SetContent(RecordCardView As UserControl)
        ReportRegionControl.Content = RecordCardView
    End Sub

    Public ReadOnly Property Help_ToolTip As String
        Get
            Return "Show Help for this Window"
        End Get
    End Property
End Class
