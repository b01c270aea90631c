' Declares the designer-held part of a Windows Forms user control. It holds the control's child
' controls (split containers, a grid with a column chooser, SQL text editors, buttons and print
' dialogs) and private state for a filter, schema data, an export count and communication lists.
' It also declares public events and auto-implemented properties that link the control to a
' workspace and to a source collection. Dispose releases the designer component container before
' the base control's own cleanup. Events and properties are only declared here, and nothing in
' this part raises or reads them.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Documents.Report.Font
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Data
Imports Tortenix.CoreV4.Extensions
Imports Tortenix.DataObject
Imports ExcelExport = Infragistics.Win.UltraWinGrid.ExcelExport
Imports FontStyle = System.Drawing.FontStyle

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AnalysisDataCollection
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base cleanup still runs if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, not from the finalizer
            ' path. It is Nothing when the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets handlers attach through Handles clauses, and those
    ''' handlers are rewired whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents dgColumnChooser As Infragistics.Win.UltraWinGrid.UltraGridColumnChooser
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPrintPreviewDialog As Infragistics.Win.Printing.UltraPrintPreviewDialog
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtSQL As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSQLMessage As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dgAnalysis As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnColumnsAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnColumnsNone As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer

#Region " Private Variables "
    Private m_Filter As String
    Private m_EnableSQL As Boolean

    Private m_dsSchemaInfo As DataSet

    Private m_ExportedRecordCnt As Integer
    Private m_CommunicationList As List(Of CommunicationInfo)
    ''' <summary>
    ''' The dictionary uses the default string comparer, so its key lookups are case-sensitive.
    ''' </summary>
    Private SchemaColumnIndex As Dictionary(Of String, DataRow)
#End Region

#Region " Public Events "
    Public Event TabTypeChanged As TabTypeChangedEventHandler

    Public Event DefinitionDesignModified As DefinitionDesignModifiedEventHandler
    Public Event DefinitionDesignSelectedObjectsChanged As DefinitionDesignSelectedObjectsChangedEventHandler
    Public Event DefinitionDesignFieldExplorerSelected As DefinitionDesignFieldExplorerSelectedEventHandler
    Public Event DefinitionDesignUIElementMouseOver As DefinitionDesignUIElementMouseOverEventHandler

    Public Event DataRead As DataReadEventHandler

    Public Event PrintProgress As PrintProgressEventHandler
    Public Event CurrentPageChanged As CurrentPageChangedEventHandler
    Public Event MouseClicked As MouseClickedEventHandler

    ''' <summary>
    ''' This is a plain public field rather than a property, so callers read and assign it directly,
    ''' with no accessor in between.
    ''' </summary>
    Public SingleCommunicationInfo As CommunicationInfo
#End Region

#Region " RTF Print Support - Variables "
    Private GridPrintDocument As UltraGridPrintDocument

    Private rtfColumnList As List(Of Integer)
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' These auto-implemented properties start as Nothing until a caller assigns them.
    ''' </summary>
    Public Property ParentWorkspace As AnalysisWorkspace
    Public Property SourceAnalysisDataCollection As AnalysisDataCollection
    Public Property SourceDataCollectionColumns As List(Of DataCollectionColumn)
    Public Property SavedDataCollectionColumns As List(Of DataCollectionColumn)
    Public Property DataCollectionSummarys As List(Of DataCollectionSummary)

    Public Property DerivedType As enumDerivedType
    Public Property Key As Guid

    Public Property DynamicMenuItem As DynamicMenuItem

    ''' <summary>
    ''' Defaults to False, as Boolean auto-properties do.
    ''' </summary>
    Public Property CloseInsightOnFail As Boolean

#End Region

#Region " Background Work Handlers - Variables "
#End Region

End Class
