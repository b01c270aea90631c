' Defines the view-model and render-object classes for a workspace that shows one query result
' alongside other documents as tabs. InsightDocumentCollectionViewModel owns a DataSource (read as
' a DataSet), schema info and an observable collection of documents. Its constructor builds an
' InsightDocumentDataGridViewModel that points back at it and puts that grid first in the
' collection. Report documents are appended later and become the selected tab, and every real
' change of selected tab asks the workspace to refresh its toolbar. The two render classes hold
' settings for a page-number element and a rectangle, with no logic of their own.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels

''' <summary>
''' Holds the layout and style settings of a page-number element; every property here is a plain
''' get/set whose setter raises no property-changed event of its own.
''' </summary>
Public Class InsightRenderPageNo
    Inherits InsightRenderObject
    Private m_Text As String
    Public Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
        End Set
    End Property
    ''' <summary>
    ''' Height and Width are Int16, so sizes must fit in -32768 to 32767; a wider value converted
    ''' implicitly on assignment throws OverflowException.
    ''' </summary>
    Private m_Height As Int16
    Public Property Height() As Int16
        Get
            Return m_Height
        End Get
        Set(ByVal value As Int16)
            m_Height = value
        End Set
    End Property
    Private m_Width As Int16
    Public Property Width() As Int16
        Get
            Return m_Width
        End Get
        Set(ByVal value As Int16)
            m_Width = value
        End Set
    End Property
    ''' <summary>
    ''' Each side has its own BorderTypeEnum, but only one BorderStroke and one
    ''' BorderStrokeThickness are stored, so all four sides share the same stroke settings.
    ''' </summary>
    Private m_TopBorder As BorderTypeEnum
    Public Property TopBorder() As BorderTypeEnum
        Get
            Return m_TopBorder
        End Get
        Set(ByVal value As BorderTypeEnum)
            m_TopBorder = value
        End Set
    End Property
    Private m_BottomBorder As BorderTypeEnum
    Public Property BottomBorder() As BorderTypeEnum
        Get
            Return m_BottomBorder
        End Get
        Set(ByVal value As BorderTypeEnum)
            m_BottomBorder = value
        End Set
    End Property
    Private m_LeftBorder As BorderTypeEnum
    Public Property LeftBorder() As BorderTypeEnum
        Get
            Return m_LeftBorder
        End Get
        Set(ByVal value As BorderTypeEnum)
            m_LeftBorder = value
        End Set
    End Property
    Private m_RightBorder As BorderTypeEnum
    Public Property RightBorder() As BorderTypeEnum
        Get
            Return m_RightBorder
        End Get
        Set(ByVal value As BorderTypeEnum)
            m_RightBorder = value
        End Set
    End Property
    ''' <summary>
    ''' Colours here (BorderStroke, Background, Foreground) are kept as strings rather than brush
    ''' objects, so their format is left to the code that reads them.
    ''' </summary>
    Private m_BorderStroke As String
    Public Property BorderStroke() As String
        Get
            Return m_BorderStroke
        End Get
        Set(ByVal value As String)
            m_BorderStroke = value
        End Set
    End Property
    ''' <summary>
    ''' Thickness is a Double here, unlike InsightRenderRectangle.StrokeThickness, which is a Byte,
    ''' so only this class keeps fractional widths.
    ''' </summary>
    Private m_BorderStrokeThickness As Double
    Public Property BorderStrokeThickness() As Double
        Get
            Return m_BorderStrokeThickness
        End Get
        Set(ByVal value As Double)
            m_BorderStrokeThickness = value
        End Set
    End Property
    ''' <summary>
    ''' Format is stored beside Text, but nothing in this class applies it, and Text is not derived
    ''' from it here.
    ''' </summary>
    Private m_Format As String
    Public Property Format() As String
        Get
            Return m_Format
        End Get
        Set(ByVal value As String)
            m_Format = value
        End Set
    End Property
    Private m_TextAlignment As TortenixCoreEnums.TextAlignmentEnum
    Public Property TextAlignment As TortenixCoreEnums.TextAlignmentEnum
        Get
            Return m_TextAlignment
        End Get
        Set(ByVal value As TortenixCoreEnums.TextAlignmentEnum)
            m_TextAlignment = value
        End Set
    End Property
    Private m_FontFamilyName As String
    Public Property FontFamilyName() As String
        Get
            Return m_FontFamilyName
        End Get
        Set(ByVal value As String)
            m_FontFamilyName = value
        End Set
    End Property
    Private m_FontStyle As TortenixCoreEnums.FontStyleEnum
    Public Property FontStyle() As TortenixCoreEnums.FontStyleEnum
        Get
            Return m_FontStyle
        End Get
        Set(ByVal value As TortenixCoreEnums.FontStyleEnum)
            m_FontStyle = value
        End Set
    End Property
    Private m_FontWeight As TortenixCoreEnums.FontWeightEnum
    Public Property FontWeight() As TortenixCoreEnums.FontWeightEnum
        Get
            Return m_FontWeight
        End Get
        Set(ByVal value As TortenixCoreEnums.FontWeightEnum)
            m_FontWeight = value
        End Set
    End Property
    Private m_FontSize As Single
    Public Property FontSize() As Single
        Get
            Return m_FontSize
        End Get
        Set(ByVal value As Single)
            m_FontSize = value
        End Set
    End Property
    Private m_TextDecoration As TextDecorationEnum
    Public Property TextDecoration() As TextDecorationEnum
        Get
            Return m_TextDecoration
        End Get
        Set(ByVal value As TextDecorationEnum)
            m_TextDecoration = value
        End Set
    End Property
    Private m_Background As String
    Public Property Background() As String
        Get
            Return m_Background
        End Get
        Set(ByVal value As String)
            m_Background = value
        End Set
    End Property
    Private m_Foreground As String
    Public Property Foreground() As String
        Get
            Return m_Foreground
        End Get
        Set(ByVal value As String)
            m_Foreground = value
        End Set
    End Property
End Class

''' <summary>
''' Holds stroke, fill, size and corner radii for a rectangle element, again as plain properties
''' with no change notification of their own.
''' </summary>
Public Class InsightRenderRectangle
    Inherits InsightRenderObject
    Private m_Stroke As String
    Public Property Stroke() As String
        Get
            Return m_Stroke
        End Get
        Set(ByVal value As String)
            m_Stroke = value
        End Set
    End Property
    ''' <summary>
    ''' StrokeThickness is a Byte, so only whole values from 0 to 255 fit; under implicit conversion
    ''' 1.5 is rounded to 2 and 300 throws OverflowException.
    ''' </summary>
    Private m_StrokeThickness As Byte
    Public Property StrokeThickness() As Byte
        Get
            Return m_StrokeThickness
        End Get
        Set(ByVal value As Byte)
            m_StrokeThickness = value
        End Set
    End Property
    Private m_Fill As String
    Public Property Fill() As String
        Get
            Return m_Fill
        End Get
        Set(ByVal value As String)
            m_Fill = value
        End Set
    End Property
    Private m_Height As Int16
    Public Property Height() As Int16
        Get
            Return m_Height
        End Get
        Set(ByVal value As Int16)
            m_Height = value
        End Set
    End Property
    Private m_Width As Int16
    Public Property Width() As Int16
        Get
            Return m_Width
        End Get
        Set(ByVal value As Int16)
            m_Width = value
        End Set
    End Property
    ''' <summary>
    ''' The corner radii are kept separately for each axis, in the same Int16 range as Width and
    ''' Height.
    ''' </summary>
    Private m_RadiusX As Int16
    Public Property RadiusX() As Int16
        Get
            Return m_RadiusX
        End Get
        Set(ByVal value As Int16)
            m_RadiusX = value
        End Set
    End Property
    Private m_RadiusY As Int16
    Public Property RadiusY() As Int16
        Get
            Return m_RadiusY
        End Get
        Set(ByVal value As Int16)
            m_RadiusY = value
        End Set
    End Property
End Class
''' <summary>
''' Groups one data result with the documents built on it; Documents is the tab list, and right
''' after construction the data grid is its only entry, at index 0.
''' </summary>
Public Class InsightDocumentCollectionViewModel
    Inherits BaseViewModel
    ' Properties
    Public WorkspaceViewModel As InsightWorkspaceViewModel
    Private WithEvents Exportbgw As System.ComponentModel.BackgroundWorker
    Private m_ExportedRecordCnt As Integer
    Private SchemaColumnIndex As Dictionary(Of String, DataRow)

    ''' <summary>
    ''' Another collection of the same type, passed in by the creator; this class only stores it.
    ''' </summary>
    Public Property SourceDataCollectionViewModel As InsightDocumentCollectionViewModel

    ''' <summary>
    ''' Initialised inline so the constructor can Add to it at once. Replacing the whole collection
    ''' through the setter raises Documents, while adding items relies on the collection's own
    ''' change events.
    ''' </summary>
    Private m_Documents As New ObservableCollection(Of IInsightDocumentViewModel)
    Public Property Documents() As ObservableCollection(Of IInsightDocumentViewModel)
        Get
            Return m_Documents
        End Get
        Set(ByVal value As ObservableCollection(Of IInsightDocumentViewModel))
            If ChangePropertyValue(m_Documents, value) Then
                RaisePropertyChanged("Documents")
            End If
        End Set
    End Property

    Private m_SelectedTabIndex As Integer
    ''' <summary>
    ''' Index into Documents of the visible tab. On a real change the setter calls
    ''' WorkspaceViewModel.vmInsight.RefreshViewToolBar, so both must be set before a new value is
    ''' assigned; assigning the current value does nothing.
    ''' </summary>
    Public Property SelectedTabIndex() As Integer
        Get
            Return Me.m_SelectedTabIndex
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_SelectedTabIndex, value) Then
                RaisePropertyChanged("SelectedTabIndex")
                WorkspaceViewModel.vmInsight.RefreshViewToolBar()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The grid document created in the constructor; it is the same object as the first entry added
    ''' to Documents.
    ''' </summary>
    Public Property DataGrid As InsightDocumentDataGridViewModel

    Private m_DataCollectionName As String
    Public Property DataCollectionName() As String
        Get
            Return Me.m_DataCollectionName
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_DataCollectionName, value) Then RaisePropertyChanged("DataCollectionName")
        End Set
    End Property

    ''' <summary>
    ''' Typed Object but used as a DataSet: Dataview reaches Tables late-bound and the grid's
    ''' DefaultView casts it with CType. A value without Tables(0) therefore fails only when those
    ''' members are read, not when it is set.
    ''' </summary>
    Private m_DataSource As Object
    Public Property DataSource() As Object
        Get
            Return m_DataSource
        End Get
        Set(ByVal value As Object)
            If ChangePropertyValue(Me.m_DataSource, value) Then
                RaisePropertyChanged("DataSource")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds a new DataView over the first table on every read, using Filter as the row filter,
    ''' Sort as the sort and only current (non-deleted) rows. A view fetched earlier keeps the
    ''' settings it was built with, so changes to Filter or Sort show only on the next read. A
    ''' Nothing Filter leaves the rows unfiltered.
    ''' </summary>
    Public ReadOnly Property Dataview() As DataView
        Get
            Return New DataView(DataSource.Tables(0), Filter, Sort, DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Unlike Filter, assigning Sort raises no change notification, so a binding to Dataview is not
    ''' told to read it again.
    ''' </summary>
    Private m_Sort As String
    Protected Friend Property Sort() As String
        Get
            Return Me.m_Sort
        End Get
        Set(ByVal value As String)
            Me.m_Sort = value
        End Set
    End Property

    ''' <summary>
    ''' Schema description supplied by the creator; AddRTFColumns and AddXMLColumns add flag columns
    ''' to each of its tables.
    ''' </summary>
    Private m_dsSchemaInfo As DataSet
    Public Property dsSchemaInfo() As DataSet
        Get
            Return m_dsSchemaInfo
        End Get
        Set(ByVal value As DataSet)
            If ChangePropertyValue(m_dsSchemaInfo, value) Then RaisePropertyChanged("dsSchemaInfo")
        End Set
    End Property

    Private m_Filter As String
    Public Property Filter() As String
        Get
            Return Me.m_Filter
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_Filter, value) Then RaisePropertyChanged("Filter")
        End Set
    End Property

    ' Methods
    Public Sub New(ByVal WorkspaceViewModel As InsightWorkspaceViewModel, ByVal SourceDataCollectionViewModel As InsightDocumentCollectionViewModel, ByVal SQLText As String, ByVal Title As String, ByVal DataSource As Object, ByVal dsSchemaInfo As DataSet)

        ' The back-references and DataSource are assigned before the grid is built, so the grid's
        ' DefaultView can reach DataSource as soon as the grid exists.
        Me.SourceDataCollectionViewModel = SourceDataCollectionViewModel
        Me.WorkspaceViewModel = WorkspaceViewModel
        Me.DataSource = DataSource
        Me.dsSchemaInfo = dsSchemaInfo


        ' SQLTextVisible and SQLResultVisible start False and SQLResult is empty, so the query
        ' text and result message stay hidden until something sets them.
        Me.DataGrid = New InsightDocumentDataGridViewModel(Me) With {.SQLText = SQLText, .SQLTextVisible = False, .SQLResult = "", .SQLResultVisible = False, .DocumentName = "Data"}

        Me.DataCollectionName = Title

        ' SelectedTabIndex is not touched here, so it stays 0 and points at this grid; because its
        ' setter never runs, no toolbar refresh happens during construction.
        Documents.Add(Me.DataGrid)

    End Sub


    ''' <summary>
    ''' Appends a report document named after the report definition, opens its design and then
    ''' selects it. Example: with only the data grid present, Count becomes 2 after the Add and
    ''' SelectedTabIndex is set to 1, which also triggers the toolbar refresh.
    ''' </summary>
    Public Function AddInsightDocumentReportViewModel(Rep As TortenixReport, DataConnection As Models.DataConnection) As InsightDocumentReportViewModel
        Dim d As New InsightDocumentReportViewModel(Me) With {.DocumentName = Rep.ReportDefinitionName}
        Documents.Add(d)
        d.OpenDesign(Rep.ReportDefinition)
        ' This is set after the Add, so Count - 1 is the index of the document just added.
        SelectedTabIndex = Documents.Count - 1
        Return d

    End Function



    ''' <summary>
    ''' Adds a Boolean isRTF column to each schema table that lacks one, so a second call adds
    ''' nothing. Existing rows get DBNull in the new column, not False. dsSchemaInfo must be set
    ''' before the loop runs.
    ''' </summary>
    Private Sub AddRTFColumns()
        For Each t As DataTable In dsSchemaInfo.Tables
            If t.Columns.Contains("isRTF") = False Then
                t.Columns.Add(New DataColumn("isRTF", GetType(Boolean)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same pattern as AddRTFColumns for an isXML flag, with the same once-only check and
    ''' DBNull cells in existing rows.
    ''' </summary>
    Private Sub AddXMLColumns()
        For Each t As DataTable In dsSchemaInfo.Tables
            If t.Columns.Contains("isXML") = False Then
                t.Columns.Add(New DataColumn("isXML", GetType(Boolean)))
            End If
        Next
    End Sub

End Class

''' <summary>
''' Presents the data result as a document: it reports its type as Data, exposes the collection's
''' first table for binding, and carries SQL text and result strings with visibility flags for the
''' view.
''' </summary>
Public Class InsightDocumentDataGridViewModel
    Inherits BaseViewModel
    Implements IInsightDocumentViewModel, IXamDataGridViewModel

#Region "Constructors, Constant and Load Settings and Enumeration routines"
    ''' <summary>
    ''' Only the back-reference is set here; the collection's constructor fills the SQL and name
    ''' properties through an object initializer.
    ''' </summary>
    Public Sub New(ByVal InsightDocumentCollectionViewModel As InsightDocumentCollectionViewModel)
        Me.InsightDocumentCollectionViewModel = InsightDocumentCollectionViewModel

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' SQLText, SQLResult and their Visible flags each raise a change notification only when
    ''' ChangePropertyValue reports a different value.
    ''' </summary>
    Private m_SQLText As String
    Public Property SQLText() As String
        Get
            Return m_SQLText
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_SQLText, value) Then RaisePropertyChanged("SQLText")
        End Set
    End Property

    Private m_SQLTextVisible As Boolean
    Public Property SQLTextVisible() As Boolean
        Get
            Return m_SQLTextVisible
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_SQLTextVisible, value) Then RaisePropertyChanged("SQLTextVisible")
        End Set
    End Property

    Private m_SQLResult As String
    Public Property SQLResult() As String
        Get
            Return m_SQLResult
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(m_SQLResult, value) Then RaisePropertyChanged("SQLResult")
        End Set
    End Property

    Private m_SQLResultVisible As Boolean
    Public Property SQLResultVisible() As Boolean
        Get
            Return m_SQLResultVisible
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_SQLResultVisible, value) Then RaisePropertyChanged("SQLResultVisible")
        End Set
    End Property

    'The Xamdatagrid datasource is defined as either an IEnumerable or DataTable. We want to break binding when 
    'it is being updated by us. Therefore, manage a binding to the default view here.
    Public ReadOnly Property DefaultView As System.Collections.IEnumerable
        Get
            ' Casts DataSource to DataSet and returns the first table's DefaultView. Unlike the
            ' collection's Dataview, this is the same object on every read, and it does not use
            ' the collection's Filter or Sort.
            Return CType(InsightDocumentCollectionViewModel.DataSource, DataSet).Tables(0).DefaultView
        End Get
    End Property

    Public ReadOnly Property TortenixDocumentType As IInsightDocumentViewModel.TortenixDocumentTypeEnum Implements IInsightDocumentViewModel.TortenixDocumentType
        Get
            ' This is a constant, so this class always reports the Data document kind.
            Return IInsightDocumentViewModel.TortenixDocumentTypeEnum.Data

        End Get
    End Property

    Private m_DocumentName As String
    Public Property DocumentName() As String Implements IInsightDocumentViewModel.DocumentName
        Get
            Return m_DocumentName
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_DocumentName, value) Then RaisePropertyChanged("DocumentName")
        End Set

    End Property

    ''' <summary>
    ''' Required by the interface; nothing in this class assigns it, so it stays Nothing unless a
    ''' caller sets it.
    ''' </summary>
    Private m_DesignFileName As String
    Public Property DesignFileName() As String Implements IInsightDocumentViewModel.DesignFileName
        Get
            Return m_DesignFileName
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_DesignFileName, value) Then RaisePropertyChanged("DesignFileName")
        End Set

    End Property

    Private m_InsightDocumentCollectionViewModel As InsightDocumentCollectionViewModel
    Public Property InsightDocumentCollectionViewModel() As InsightDocumentCollectionViewModel Implements IInsightDocumentViewModel.InsightDocumentCollectionViewModel
        Get
            Return m_InsightDocumentCollectionViewModel
        End Get
        Set(ByVal value As InsightDocumentCollectionViewModel)
            If ChangePropertyValue(m_InsightDocumentCollectionViewModel, value) Then RaisePropertyChanged("InsightDocumentCollectionViewModel")
        End Set
    End Property

    ''' <summary>
    ''' The value is held as Object and returned through CStr, so a stored string comes back
    ''' unchanged and an unset value comes back as Nothing.
    ''' </summary>
    Private m_XamDataGridUID As Object
    Public Property XamDataGridUID() As String Implements IXamDataGridViewModel.XamDataGridUID
        Get
            Return CStr(m_XamDataGridUID)
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(m_XamDataGridUID, value) Then RaisePropertyChanged("XamDataGridUID")
        End Set
    End Property

    ''' <summary>
    ''' Part of the grid interface for export progress; it notifies on every changed value, so
    ''' updating it once per record raises one event per record.
    ''' </summary>
    Private m_CurrentExportRecord As Integer
    Public Property CurrentExportRecord() As Integer Implements IXamDataGridViewModel.CurrentExportRecord
        Get
            Return Me.m_CurrentExportRecord
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_CurrentExportRecord, value) Then RaisePropertyChanged("CurrentExportRecord")
        End Set
    End Property

#End Region


End Class
