' Exposes a pivot-grid document over the parent workspace's data and reports the Pivot document
' type, reading from the same first table as the data-grid document. DocumentName and the parent
' reference raise PropertyChanged only when ChangePropertyValue reports a change.
Option Explicit On
Option Strict On

Public Class InsightDocumentPivotGridViewModel
    Inherits BaseViewModel
    Implements IInsightDocumentViewModel

    Private m_DocumentName As String
    Public Property DocumentName() As String Implements IInsightDocumentViewModel.DocumentName
        Get
            Return m_DocumentName
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_DocumentName, value) Then
                RaisePropertyChanged("DocumentName")
            End If
        End Set
    End Property

    Private m_ParentInsightWorkspaceDataViewModel As InsightWorkspaceDataViewModel
    Public Property ParentInsightWorkspaceDataViewModel As InsightWorkspaceDataViewModel Implements IInsightDocumentViewModel.ParentInsightWorkspaceDataViewModel
        Get
            Return m_ParentInsightWorkspaceDataViewModel
        End Get
        Set(value As InsightWorkspaceDataViewModel)
            If ChangePropertyValue(Of InsightWorkspaceDataViewModel)(m_ParentInsightWorkspaceDataViewModel, value) Then
                RaisePropertyChanged("ParentInsightWorkspaceDataViewModel")
            End If
        End Set
    End Property

    Public ReadOnly Property TortenixDocumentType As IInsightDocumentViewModel.TortenixDocumentTypeEnum Implements IInsightDocumentViewModel.TortenixDocumentType
        Get
            Return IInsightDocumentViewModel.TortenixDocumentTypeEnum.Pivot
        End Get
    End Property

    ''' <summary>
    ''' Evaluated on every read. It fails unless a parent has been assigned whose Datasource holds
    ''' at least one table.
    ''' </summary>
    Public ReadOnly Property SourceItems As DataTable
        Get
            Return ParentInsightWorkspaceDataViewModel.Datasource.Tables(0)
        End Get
    End Property

    ''' <summary>
    ''' The parent is set through its property setter, so the change-notification path runs even
    ''' during construction.
    ''' </summary>
    Public Sub New(InsightWorkspaceDataViewModel As InsightWorkspaceDataViewModel)
        Me.ParentInsightWorkspaceDataViewModel = InsightWorkspaceDataViewModel
    End Sub
End Class
