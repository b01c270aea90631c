' Manages a tabbed workspace of document collection view models tied to an insight view model.
' Each report passed to AddInsightDocumentCollectionViewModel becomes a new collection view model
' appended to the observable list. The selected tab index then moves to that entry, so a bound tab
' control switches to the newest tab. The constructor never sets WorkspaceType, so the workspace
' keeps the base default, Data.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections.ObjectModel
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Models.TortenixModelEnumerations
Imports Tortenix.Core.ViewModels

Public Class InsightWorkspaceViewModel
    Inherits InsightWorkspaceBaseViewModel

#Region "Properties"

    Private m_SelectedTabIndex As Integer
    Public Property SelectedTabIndex As Integer
        Get
            Return m_SelectedTabIndex
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_SelectedTabIndex, value) Then
                RaisePropertyChanged("SelectedTabIndex")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The collection is created when the field is initialized, so the add method can append to it
    ''' without anyone calling the setter first.
    ''' </summary>
    Private m_InsightDocumentCollectionViewModels As New ObservableCollection(Of InsightDocumentCollectionViewModel)
    Public Property InsightDocumentCollectionViewModels As ObservableCollection(Of InsightDocumentCollectionViewModel)
        Get
            Return m_InsightDocumentCollectionViewModels
        End Get
        Set(value As ObservableCollection(Of InsightDocumentCollectionViewModel))
            If ChangePropertyValue(m_InsightDocumentCollectionViewModels, value) Then
                RaisePropertyChanged("InsightDocumentCollectionViewModels")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    Public Sub New(InsightViewModel As InsightViewModel, Title As String)
        Me.vmInsight = InsightViewModel
        Me.Title = Title
    End Sub
#End Region

#Region "Methods"


    Public Function AddInsightDocumentCollectionViewModel(Rep As TortenixReport) As InsightDocumentCollectionViewModel
        ' The title joins the report definition name with " Collection", so "Sales" gives "Sales
        ' Collection". The new view model also receives this workspace as its first argument.
        Dim vmDC As New InsightDocumentCollectionViewModel(Me, Nothing, Rep.SQLCmdText, Rep.ReportDefinitionName & " Collection", Rep.ReportDataSource, Rep.dsReportSchemaInfo)
        InsightDocumentCollectionViewModels.Add(vmDC)
        ' The new item was just appended, so Count - 1 is its index: with two tabs already open,
        ' Count becomes 3 and tab 2 is selected.
        SelectedTabIndex = InsightDocumentCollectionViewModels.Count - 1
        Return vmDC
    End Function
#End Region

End Class
