' Imports the libraries used by the Insight analysis console, a form that prepares its ribbon and
' start-up state and then accepts data through several Display overloads. The constructor hides
' design tabs, fills the font-size and page-size tools, groups related tools, registers the form
' in AnalysisBase.Console, shows a WPF welcome page and prepares temp folders. Each Display
' overload clears AnalysisBase.StandAloneMode, sets the ribbon logo, adds a workspace through
' AddWorkspace and shows the form. The overloads taking a DynamicMenuItem then cast the selected
' workspace tab's first control and that workspace's selected data tab, so they depend on
' AddWorkspace leaving the new workspace and its AnalysisDataCollection selected.
Imports System.IO
Imports Tortenix.CoreV4
Imports System.IO.Packaging
Imports System.Xaml
Imports System.Windows.Xps.Packaging
Imports System.Windows.Xps.Serialization
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports System.ComponentModel
Imports Infragistics.Win.Misc
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Windows.Controls
Imports System.Windows.Forms.Integration
Imports Tortenix.Insight.Chart
Imports Infragistics.Win.UltraWinChart
Imports Tortenix.Connector

Partial Public Class frmAnalysis
    Inherits Tortenix.CoreV4.frmBase

#Region " Event "
#End Region

#Region "Properties & Definitions"
#End Region

#Region "Shared Variables"
    Public ProcessMenuTools As Boolean = True
    Public SettingMenu As Boolean = False
    Public InsightPerformingAction As Boolean = False
    Public NewAuthenticationDLLRequired As Boolean = False
#End Region
    Public Sub New()
        InitializeComponent()

        ' Common.Product is shared, so a product object already set elsewhere is kept and a new
        ' TortenixInsight is created only when none exists.
        If Common.Product Is Nothing Then
            Common.Product = New TortenixInsight
        End If

        'Disable Ribbon Designer only Tabs
        tbManager.Ribbon.Tabs("Data").Visible = False
        tbManager.Ribbon.Tabs("Document").Visible = False
        tbManager.Ribbon.Tabs("ReportDesign").Visible = False
        tbManager.Ribbon.Tabs("Chart").Visible = False

        ' Hiding these groups inside a tab that is already hidden means they stay hidden if the
        ' ReportDesign tab is made visible later.
        tbManager.Ribbon.Tabs("ReportDesign").Groups("PageSetup").Visible = False
        tbManager.Ribbon.Tabs("ReportDesign").Groups("Clipboard").Visible = False

        'Hide the View tab and the Field Editor Tab and Controls
        tbManager.Ribbon.Tabs("View").Visible = False
        tbManager.Ribbon.Tabs("ObjectDesign").Visible = False

        'Hide what we don't need in Field Editor Tab (only needed if enabled)
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Text").Visible = False
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Borders").Visible = False
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Shapes").Visible = False
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Images").Visible = False

        'Add Font Sizes 
        For Each iFontSize As Short In ReportShared.FontSizeList
            ' Each size is added as text, so a size of 12 appears in the combo as the string "12".
            CType(tbManager.Tools("FontSize"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).ValueList.ValueListItems.Add(CStr(iFontSize))
        Next

        'Add Defined Page Sizes to the Page Size Tool
        For Each sPageSize As String In PageSizes.PageSizeDefinitions.Keys
            ' Each dictionary key becomes the key of a new root ButtonTool, with the definition's
            ' PageSize as its caption and PageSizeDescription as its menu description.
            Dim oPageSizeDefinition As PageSizes.PageSizeDefinition = PageSizes.PageSizeDefinitions.Item(sPageSize)
            Dim oPageSizeTool As New ButtonTool(sPageSize)
            oPageSizeTool.SharedProps.Caption = oPageSizeDefinition.PageSize
            oPageSizeTool.SharedProps.DescriptionOnMenu = oPageSizeDefinition.PageSizeDescription
            tbManager.Tools.Add(oPageSizeTool)

            ' AddTool refers to the tool by key, so it only works after the root tool has been
            ' added to tbManager.Tools just above.
            CType(tbManager.Tools("PageSize"), PopupMenuTool).Tools.AddTool(sPageSize)
        Next

        'Setup Toolbar option sets
        Dim OptionSetId As Integer

        ' Add returns the index of the new set, which is reused to fill it. With False as the
        ' allow-all-up argument, choosing one tool in a set releases the others, and one tool
        ' stays pressed once any has been chosen.
        OptionSetId = tbManager.OptionSets.Add(False, "SetMouseAction")
        tbManager.OptionSets(OptionSetId).Tools.AddToolRange(New String() {"ZoomOut", "ZoomIn", "HandTool", "PageCapture", "ZoomDynamic"})
        OptionSetId = tbManager.OptionSets.Add(False, "SetPageFlow")
        tbManager.OptionSets(OptionSetId).Tools.AddToolRange(New String() {"PageWidth", "WholePage", "MarginWidth"})
        OptionSetId = tbManager.OptionSets.Add(False, "PageDisplay")
        tbManager.OptionSets(OptionSetId).Tools.AddToolRange(New String() {"Continuous", "RangeofPages"})

        ' The form is published through this shared reference before the chart gallery, welcome
        ' page, DisableDesignTools and ReadConnections steps run.
        AnalysisBase.Console = Me

        Dim ChartMan As New ChartManager
        Dim ChartPopupGallery As PopupGalleryTool = CType(tbManager.Tools("ChartPopupGallery"), PopupGalleryTool)
        ' The ChartManager instance is local; it is used only to fill the ribbon's chart popup
        ' gallery.
        ChartMan.InitialiseRibbonTool(ChartPopupGallery)

        Dim host As New ElementHost
        Dim welcomePage As New TortenixAnalysisWelcome
        host.Child = welcomePage
        host.Dock = DockStyle.Fill
        ' A WinForms control has a single parent, so adding the host to tabPageWelcome on the next
        ' line moves it off the form and onto the welcome tab.
        Me.Controls.Add(host)
        tabPageWelcome.Controls.Add(host)

        ' No workspace exists yet at this point, and Nothing is passed as the argument.
        DisableDesignTools(Nothing)

        ReadConnections()

        'make sure we have the temp directory for Insight
        Dim sPath As String = Path.Combine(IO.Path.GetTempPath(), "Tortenix.Insight\")
        Dim oFileInfo As New IO.DirectoryInfo(sPath)
        If oFileInfo.Exists = False Then
            oFileInfo.Create()
        End If

        'cleanup old files
        Try
            ' Tidy up any documents
            oFileInfo = New IO.DirectoryInfo(IO.Path.GetTempPath & "\TortenixDocuments\")
            ' Cleanup applies to a separate TortenixDocuments folder. Any exception, such as a
            ' locked file, ends the loop and is swallowed, so construction still completes.
            If oFileInfo.Exists = True Then
                For Each iFileInfo As IO.FileInfo In oFileInfo.GetFiles
                    ' A file is deleted once its creation time is more than a day old. For
                    ' example, a file created 25 hours ago is removed, while one created 23 hours
                    ' ago is kept.
                    If iFileInfo.CreationTime < DateAdd(DateInterval.Day, -1, Now) Then iFileInfo.Delete()
                Next
            End If
        Catch ex As Exception
        End Try

    End Sub

    Protected Overrides Sub SetFunctionKey()
        ' Supplies the key stored in the inherited m_FunctionKey field for this form.
        m_FunctionKey = "InsightAnalysis"
    End Sub

#Region "Display"
    ''' <summary>
    ''' Display Insight
    ''' </summary>
    ''' <remarks>This is the generic call were users are allowed to open new/ existing designs</remarks>

    Public Overloads Sub Display()
        ' Every Display overload shown here clears StandAloneMode before adding any workspace.
        AnalysisBase.StandAloneMode = False

        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()

        ' Show opens the form without blocking, so the method returns while the form stays open.
        Me.Show()
    End Sub

    ''' <summary>
    ''' This display method handles when you pass a dataset
    ''' </summary>
    ''' <param name="Datasource"></param>
    ''' <param name="AnalysisName"></param>
    ''' <returns></returns>
    ''' <remarks>Since dataset returns with no schema we fake it</remarks>
    Public Overloads Function Display(ByVal Datasource As DataSet, ByVal AnalysisName As String) As Boolean
        ' Builds a schema table for each data table so the data can be handled like query results.
        ' For example, a table "Orders" with columns Id and Total produces "OrdersSchema" with
        ' rows (Orders, Id, Id, 0) and (Orders, Total, Total, 1).
        Try
            'Set the schema Information
            Dim SchemaInfo As DataSet = New DataSet
            ' A dataset with no tables yields an empty SchemaInfo. A Nothing dataset raises an
            ' exception that the Catch below turns into a message and a False result.
            For Each tbl As DataTable In Datasource.Tables
                Dim tblSchema As New DataTable(tbl.TableName & "Schema")
                SchemaInfo.Tables.Add(tblSchema)
                tblSchema.Columns.Add(New DataColumn("BaseTableName", GetType(String)))
                tblSchema.Columns.Add(New DataColumn("ColumnName", GetType(String)))
                tblSchema.Columns.Add(New DataColumn("BaseColumnName", GetType(String)))
                tblSchema.Columns.Add(New DataColumn("ColumnOrdinal", GetType(Integer)))
                tblSchema.Columns.Add(New DataColumn("IsAliased", GetType(Boolean)))
                tblSchema.Columns.Add(New DataColumn("isRTF", GetType(Boolean)))
                tblSchema.Columns.Add(New DataColumn("isXML", GetType(Boolean)))
                tblSchema.Columns.Add(New DataColumn("isHidden", GetType(Boolean)))
                Dim ordinal As Integer = 0
                For Each col As DataColumn In tbl.Columns
                    Dim NewDataRow As DataRow = tblSchema.NewRow()
                    NewDataRow("BaseTableName") = tbl.TableName
                    NewDataRow("ColumnName") = col.ColumnName
                    ' With no source query, the base name equals the column name. The column is
                    ' therefore never aliased, RTF, XML or hidden.
                    NewDataRow("BaseColumnName") = col.ColumnName
                    ' The ordinal restarts at 0 for each table and follows the table's column
                    ' order.
                    NewDataRow("ColumnOrdinal") = ordinal
                    NewDataRow("IsAliased") = False
                    NewDataRow("isRTF") = False
                    NewDataRow("isXML") = False
                    NewDataRow("isHidden") = False
                    tblSchema.Rows.Add(NewDataRow)
                    ordinal += 1
                Next
            Next
            AnalysisBase.StandAloneMode = False

            tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()

            ' The data is already supplied, so an empty SQL string is passed together with the
            ' current shared connection.
            Me.AddWorkspace(AnalysisName, Datasource, SchemaInfo, ConnectorSharedData.curConnection, "")
            Me.Show()

            Return True
        Catch ex As Exception
            ' Any failure, including one inside AddWorkspace, is shown to the user and reported as
            ' False, so callers must check the return value.
            ShowErrorMessage("Error passing data to Insight - " & ex.Message, "Pass Dataset")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Pass a dataset with schema
    ''' </summary>
    ''' <param name="Datasource"></param>
    ''' <param name="AnalysisName"></param>
    ''' <param name="dsSchemaInfo"></param>
    ''' <remarks>Aimed at Tortenix ERP customers to pass them datasets created via reports</remarks>
    Public Overloads Sub Display(ByVal Datasource As DataSet, ByVal AnalysisName As String, ByVal dsSchemaInfo As DataSet)
        ' Only a Nothing schema is rejected; a schema dataset with no tables is passed on
        ' unchanged. This overload returns no result.
        If dsSchemaInfo Is Nothing Then
            ShowErrorMessage("The passed schema information cannot be empty", "Pass Dataset")
            Exit Sub
        End If

        AnalysisBase.StandAloneMode = False

        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()

        ' Unlike the Function overloads, exceptions raised here are not caught in this method.
        Me.AddWorkspace(AnalysisName, Datasource, dsSchemaInfo, ConnectorSharedData.curConnection, "")
        Me.Show()
    End Sub


#End Region

#Region "New Workspace and passing parameters"

    ''' <summary>
    ''' This is the main paths into Insight workings.  ADD dynamic menu items here.
    ''' </summary>
    ''' <param name="Datasource"></param>
    ''' <param name="AnalysisName"></param>
    ''' <param name="dsSchemaInfo"></param>
    ''' <param name="DynamicMenuItem"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' NOTE:
    '''         Generally we would prefer the user passed NO analysis name, the systems should generate
    '''         and return and analysis name.
    ''' </remarks>
    Public Overloads Function Display(ByVal Datasource As DataSet, ByVal AnalysisName As String, ByVal dsSchemaInfo As DataSet, ByVal DynamicMenuItem As DynamicMenuItem) As Boolean
        Try
            AnalysisBase.StandAloneMode = False

            tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()

            AddWorkspace(AnalysisName, Datasource, dsSchemaInfo, ConnectorSharedData.curConnection, "")
            ' These casts assume the selected tab is the workspace just added, with its data
            ' collection as the first control of its selected tab. A failed cast is caught below
            ' and returns False.
            Dim CurWs As AnalysisWorkspace = CType(tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
            Dim CurDataCollection As AnalysisDataCollection = CType(CurWs.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
            CurDataCollection.CommunicationList = New List(Of CommunicationInfo) From {DynamicMenuItem.CommunicationInfo}
            CurDataCollection.DynamicMenuItem = DynamicMenuItem
            ' This flag is set before ProduceLetters or ProduceLabels runs, so it is already in
            ' effect when output starts.
            CurDataCollection.CloseInsightOnFail = True

            ' Only Letter and Labels produce output immediately. Any other menu type leaves the
            ' workspace open with its data loaded.
            Select Case DynamicMenuItem.DynamicMenuType
                Case DynamicMenuItem.DynamicMenuTypeEnum.Letter
                    CurDataCollection.ProduceLetters("")
                Case DynamicMenuItem.DynamicMenuTypeEnum.Labels
                    CurDataCollection.ProduceLabels("")
            End Select

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Display Data")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The workspace is built from the SQL query instead of supplied data. Rather than producing
    ''' output at once, this overload records an InitialOperation for the data collection to act on.
    ''' </summary>
    Public Overloads Function Display(ByVal AnalysisName As String, ByVal SQL As String, ByVal DynamicMenuItem As DynamicMenuItem, Optional ExtendedProperties As Dictionary(Of String, Object) = Nothing) As Boolean
        Try
            AnalysisBase.StandAloneMode = False

            tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()
            AddWorkspace(AnalysisName, ConnectorSharedData.curConnection, SQL)
            Dim CurWs As AnalysisWorkspace = CType(tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
            Dim CurDataCollection As AnalysisDataCollection = CType(CurWs.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)

            CurDataCollection.CloseInsightOnFail = True


            ' In this file, these handlers are attached only by this overload, so they connect the
            ' data collection's design, read, print, page and mouse events to the form.
            AddHandler CurDataCollection.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
            AddHandler CurDataCollection.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
            AddHandler CurDataCollection.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
            AddHandler CurDataCollection.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver
            AddHandler CurDataCollection.DataRead, AddressOf AnalysisDataCollection_DataRead
            AddHandler CurDataCollection.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
            AddHandler CurDataCollection.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
            AddHandler CurDataCollection.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
            AddHandler CurDataCollection.MouseClicked, AddressOf Workspace_MouseClicked
            CurDataCollection.CommunicationList = New List(Of CommunicationInfo) From {DynamicMenuItem.CommunicationInfo}
            CurDataCollection.DynamicMenuItem = DynamicMenuItem
            ' ExtendedProperties is Nothing when the caller omits it, and it is stored on the
            ' workspace as passed.
            CurWs.ExtendedProperties = ExtendedProperties

            ' Maps the menu type to a start-up operation: Label gives LabelSetup,
            ' PrintWALetterArchive gives PrintWith, Letter or LetterNoArchive gives
            ' ReLoadWorkspace, Labels or LabelsNoArchive gives PrintDirect, and any other type
            ' gives Visualise.
            Select Case DynamicMenuItem.DynamicMenuType
                Case DynamicMenuItem.DynamicMenuTypeEnum.Label
                    CurDataCollection.InitialOperation = TortenixInsightOptionEnum.LabelSetup
                Case DynamicMenuItem.DynamicMenuTypeEnum.PrintWALetterArchive
                    CurDataCollection.InitialOperation = TortenixInsightOptionEnum.PrintWith
                Case DynamicMenuItem.DynamicMenuTypeEnum.Letter, DynamicMenuItem.DynamicMenuTypeEnum.LetterNoArchive
                    CurDataCollection.InitialOperation = TortenixInsightOptionEnum.ReLoadWorkspace
                Case DynamicMenuItem.DynamicMenuTypeEnum.Labels, DynamicMenuItem.DynamicMenuTypeEnum.LabelsNoArchive
                    CurDataCollection.InitialOperation = TortenixInsightOptionEnum.PrintDirect
                Case Else
                    CurDataCollection.InitialOperation = TortenixInsightOptionEnum.Visualise
            End Select



            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Display Data")
            Return False
        End Try
    End Function

#End Region

#Region "Start Insight - Value Package"
    Public Overloads Function Display(SQL As String, Optional TortenixInsightOption As TortenixInsightOptionEnum = TortenixInsightOptionEnum.None) As Boolean
        Dim CommInfo As CommunicationInfo = Nothing
        ' Forwards to the Display overload that takes a CommunicationInfo, passing Nothing for it;
        ' the option defaults to None when omitted.
        Return Display(SQL, CommInfo, TortenixInsightOption)
    End Function

#End Region




End Class
