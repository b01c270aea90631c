' Exposes one data-grid document of an Insight workspace to the UI and reports itself as the Data
' document type. It reads its rows from the first table of the parent workspace's Datasource.
' Every settable property goes through ChangePropertyValue and raises PropertyChanged with its own
' name only when that call returns True, so assigning an equal value again stays silent. The
' parent workspace comes in through the constructor and must be present before SourceItems is
' read. The SQL text and result, their visibility flags, the export record position and the grid
' id are held here for binding and for the IExcelViewModel side.
Option Explicit On
Option Strict On

Public Class InsightDocumentDataGridViewModel
    Inherits BaseViewModel
    Implements IInsightDocumentViewModel
    Implements IExcelViewModel

    ''' <summary>
    ''' The SQL text and the SQL result each pair with a separate visibility flag, and neither text
    ''' setter touches its flag.
    ''' </summary>
    Private m_SQLText As String
    Private m_SQLTextVisible As Boolean
    Private m_SQLResult As String
    Private m_SQLResultVisible As Boolean

    Public Property SQLText() As String
        Get
            Return m_SQLText
        End Get
        Set(value As String)
            ' The notification name must match the property name exactly, or bound views will not
            ' refresh, so renaming a property means changing this literal too.
            If ChangePropertyValue(Of String)(m_SQLText, value) Then
                RaisePropertyChanged("SQLText")
            End If
        End Set
    End Property

    Public Property SQLTextVisible() As Boolean
        Get
            Return m_SQLTextVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_SQLTextVisible, value) Then
                RaisePropertyChanged("SQLTextVisible")
            End If
        End Set
    End Property

    Public Property SQLResult() As String
        Get
            Return m_SQLResult
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_SQLResult, value) Then
                RaisePropertyChanged("SQLResult")
            End If
        End Set
    End Property

    Public Property SQLResultVisible() As Boolean
        Get
            Return m_SQLResultVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_SQLResultVisible, value) Then
                RaisePropertyChanged("SQLResultVisible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fixed at Data with no setter, so no change notification is ever raised for it.
    ''' </summary>
    Public ReadOnly Property TortenixDocumentType As IInsightDocumentViewModel.TortenixDocumentTypeEnum Implements IInsightDocumentViewModel.TortenixDocumentType
        Get
            Return IInsightDocumentViewModel.TortenixDocumentTypeEnum.Data
        End Get
    End Property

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

    Private m_DesignFileName As String
    Public Property DesignFileName() As String
        Get
            Return m_DesignFileName
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_DesignFileName, value) Then
                RaisePropertyChanged("DesignFileName")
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

    ''' <summary>
    ''' Starts at 0, the Integer field default, and nothing in this class advances it.
    ''' </summary>
    Private m_CurrentExportRecord As Integer
    Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
        Get
            Return m_CurrentExportRecord
        End Get
        Set(value As Integer)
            If ChangePropertyValue(Of Integer)(m_CurrentExportRecord, value) Then
                RaisePropertyChanged("CurrentExportRecord")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Evaluated on every read rather than cached. It throws NullReferenceException if no parent is
    ''' set, and Tables(0) throws if the Datasource holds no table.
    ''' </summary>
    Public ReadOnly Property SourceItems As DataTable
        Get
            Return ParentInsightWorkspaceDataViewModel.Datasource.Tables(0)
        End Get
    End Property

    ''' <summary>
    ''' Assigning through the property rather than the field sends the parent through
    ''' ChangePropertyValue, so PropertyChanged can fire during construction.
    ''' </summary>
    Public Sub New(InsightWorkspaceDataViewModel As InsightWorkspaceDataViewModel)
        Me.ParentInsightWorkspaceDataViewModel = InsightWorkspaceDataViewModel
    End Sub

    Private m_DataGridUID As String
    Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
        Get
            Return m_DataGridUID
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_DataGridUID, value) Then
                RaisePropertyChanged("DataGridUID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A private auto-property that satisfies IExcelViewModel, so outside code reaches it only
    ''' through that interface. It stays Nothing until a delegate is assigned, and invoking it
    ''' before then throws.
    ''' </summary>
    Private Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction
End Class
