' Holds the state of a user control that shows analysis data in the dgAnalysis grid. The
' constructor ties it to its parent workspace, gives it empty column and summary lists and no
' derived type, and assigns it a fresh Key. Most properties pass straight through to backing
' fields. EnableSQL also shows or hides the first panel of SplitContainer1, and DataSource reads
' and writes the grid's own data source.
Imports Tortenix.CoreV4.Services.SecurityService.ClientSide.Security
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports Tortenix.Connector
Imports Tortenix.CoreV4
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Infragistics.Win

Partial Public Class AnalysisDataCollection
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Declared WithEvents so handler methods can attach to its events with Handles clauses.
    ''' </summary>
    Private WithEvents Exportbgw As System.ComponentModel.BackgroundWorker
    Private WithEvents ReadDataBGW As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Public, so it can be set directly as well as through InitialOperation; starts as
    ''' NotSpecified.
    ''' </summary>
    Public m_InitialOperation As CoreV4.TortenixInsightOptionEnum = CoreV4.TortenixInsightOptionEnum.NotSpecified
    ''' <summary>
    ''' Exposed read-only through DataAvailable, so only code in this class can change it.
    ''' </summary>
    Private m_DataAvailable As Boolean = False

    Public Property CommunicationList As List(Of CoreV4.CommunicationInfo)
        Get
            Return m_CommunicationList
        End Get
        Set(value As List(Of CoreV4.CommunicationInfo))
            m_CommunicationList = value
        End Set
    End Property

    Public Property InitialOperation As CoreV4.TortenixInsightOptionEnum
        Get
            Return m_InitialOperation
        End Get
        Set(value As CoreV4.TortenixInsightOptionEnum)
            m_InitialOperation = value
        End Set
    End Property

    Public Property dsSchemaInfo As DataSet
        Get
            Return m_dsSchemaInfo
        End Get
        Set(value As DataSet)
            m_dsSchemaInfo = value
        End Set
    End Property
    Public Sub New(ByVal AnalysisWorkspace As AnalysisWorkspace)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Starts as Nothing, so code reading CommunicationList must allow for Nothing.
        Me.CommunicationList = Nothing
        Me.ParentWorkspace = AnalysisWorkspace
        Me.DerivedType = enumDerivedType.None

        ' These lists start empty rather than Nothing, so items can be added to them at once.
        Me.SavedDataCollectionColumns = New List(Of DataCollectionColumn)
        Me.SourceDataCollectionColumns = New List(Of DataCollectionColumn)
        Me.DataCollectionSummarys = New List(Of DataCollectionSummary)

        ' A new Guid for each instance, so separate collections get distinct keys.
        Me.Key = Guid.NewGuid
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Property EnableSQL As Boolean
        Get
            Return m_EnableSQL
        End Get
        Set(value As Boolean)
            m_EnableSQL = value
            ' SQL disabled collapses Panel1; enabling it shows the panel again.
            Me.SplitContainer1.Panel1Collapsed = Not (m_EnableSQL)
        End Set
    End Property

    Public ReadOnly Property DataAvailable As Boolean
        Get
            Return m_DataAvailable
        End Get
    End Property

    Public Property DataSource() As DataSet
        Get
            ' There is no backing field, so this returns whatever data set is currently bound to
            ' the grid.
            Return Me.dgAnalysis.DataSource
        End Get
        Set(ByVal value As DataSet)
            Me.dgAnalysis.DataSource = value
        End Set
    End Property

End Class
