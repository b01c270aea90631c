' Opens the analysis form on an SQL query, an embedded report definition stream or a named
' definition, and routes ribbon tool clicks and value changes. Each entry point clears standalone
' mode, sets the ribbon logo and shows the form, then builds a workspace with AddWorkspace. It
' then subscribes this form's handlers to the events of the data collection inside that workspace.
' Tool clicks pass through a fixed chain of Tools_* handlers, which moves on only while each one
' returns False, so the earliest handler that claims a key ends the search.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Drawing.Printing

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Documents.Excel
Imports AW = Infragistics.Documents.Excel.ArrayWrapper

Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.ControlStyles
Imports Tortenix.CoreV4.CommClass
Imports Tortenix.CoreV4.Structures
Imports Tortenix.CoreV4.ConfigFile
Imports Tortenix.Connector
Imports Tortenix.Connector.ConnectorSharedData
Imports Tortenix.DataObject
Imports Tortenix.DataObject.DataObjectHelper

Partial Public Class frmAnalysis
	Inherits frmBase

#Region "Display Functions"
''' <summary>
''' The form is shown and DoEvents lets it paint before AddWorkspace runs. The new workspace is then
''' taken as the first control of the selected tab, so this method depends on AddWorkspace leaving
''' the new workspace selected.
''' </summary>
Public Overloads Function Display(SQL As String, CommunicationInfo As CommunicationInfo, Optional TortenixInsightOption As TortenixInsightOptionEnum = TortenixInsightOptionEnum.InsightNone) As Boolean
	Try
		AnalysisBase.StandAloneMode = False

		tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()

		MyBase.Show()
		Application.DoEvents()

		AddWorkspace("SQL Result", ConnectorSharedData.curConnection, SQL)

		' Both lookups assign a plain Control to a typed variable. If the first control is not of
		' that type, the cast throws, and the Catch below reports the error and returns False.
		Dim CurrentWorkspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls(0)
		Dim CurrentDataCollection As AnalysisDataCollection = CurrentWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0)

		AddHandler CurrentDataCollection.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
		AddHandler CurrentDataCollection.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
		AddHandler CurrentDataCollection.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
		AddHandler CurrentDataCollection.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver
		AddHandler CurrentDataCollection.DataRead, AddressOf AnalysisDataCollection_DataRead
		AddHandler CurrentDataCollection.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
		AddHandler CurrentDataCollection.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
		AddHandler CurrentDataCollection.MouseClicked, AddressOf Workspace_MouseClicked

		' The single connection info is wrapped in a one-element list, so this overload and the
		' list overload both feed the same CommunicationList property.
		CurrentDataCollection.CommunicationList = New List(Of CommunicationInfo)({CommunicationInfo})
		' With EnableSQL off, the ribbon's ShowHideSQL tool is captioned "Show SQL" and enabled
		' below.
		CurrentDataCollection.EnableSQL = False

		tbManager.Tools("ShowHideSQL").SharedProps.Caption = "Show SQL"
		tbManager.Tools("ShowHideSQL").SharedProps.Enabled = True

		' Only the six listed options are copied to InitialOperation. InsightNone, which is the
		' default, and any other value leave InitialOperation as the data collection already has
		' it.
		Select Case TortenixInsightOption
			Case TortenixInsightOptionEnum.InsightGraph
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightGraph

			Case TortenixInsightOptionEnum.InsightPivot
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightPivot

			Case TortenixInsightOptionEnum.InsightReport
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightReport

			Case TortenixInsightOptionEnum.InsightAnalysisExplorer
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightAnalysisExplorer

			Case TortenixInsightOptionEnum.InsightListEditor
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightListEditor

			Case TortenixInsightOptionEnum.InsightGanttChart
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightGanttChart

		End Select

		Return True
	Catch ex As Exception
		' Any failure is shown under the title "Display Data". Handlers that were already attached
		' before the failure stay attached.
		CoreFunctions.ShowErrorMessage(ex.Message, "Display Data")
		Return False

	End Try
End Function

''' <summary>
''' Follows the same steps as the overload above, except that the caller's list is passed straight
''' to CommunicationList instead of being built from one item.
''' </summary>
Public Overloads Function Display(SQL As String, CommunicationList As List(Of CommunicationInfo), Optional TortenixInsightOption As TortenixInsightOptionEnum = TortenixInsightOptionEnum.InsightNone) As Boolean
	Try
		AnalysisBase.StandAloneMode = False

		tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()

		MyBase.Show()
		Application.DoEvents()

		AddWorkspace("SQL Result", ConnectorSharedData.curConnection, SQL)

		Dim CurrentWorkspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls(0)
		Dim CurrentDataCollection As AnalysisDataCollection = CurrentWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0)

		AddHandler CurrentDataCollection.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
		AddHandler CurrentDataCollection.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
		AddHandler CurrentDataCollection.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
		AddHandler CurrentDataCollection.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver
		AddHandler CurrentDataCollection.DataRead, AddressOf AnalysisDataCollection_DataRead
		AddHandler CurrentDataCollection.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
		AddHandler CurrentDataCollection.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
		AddHandler CurrentDataCollection.MouseClicked, AddressOf Workspace_MouseClicked

		CurrentDataCollection.CommunicationList = CommunicationList
		CurrentDataCollection.EnableSQL = False

		tbManager.Tools("ShowHideSQL").SharedProps.Caption = "Show SQL"
		tbManager.Tools("ShowHideSQL").SharedProps.Enabled = True

		Select Case TortenixInsightOption
			Case TortenixInsightOptionEnum.InsightGraph
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightGraph

			Case TortenixInsightOptionEnum.InsightPivot
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightPivot

			Case TortenixInsightOptionEnum.InsightReport
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightReport

			Case TortenixInsightOptionEnum.InsightAnalysisExplorer
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightAnalysisExplorer

			Case TortenixInsightOptionEnum.InsightListEditor
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightListEditor

			Case TortenixInsightOptionEnum.InsightGanttChart
				CurrentDataCollection.InitialOperation = TortenixInsightOptionEnum.InsightGanttChart

		End Select

		Return True
	Catch ex As Exception
		CoreFunctions.ShowErrorMessage(ex.Message, "Display Data")
		Return False

	End Try
End Function

Public Function DisplayReport(DataSource As DataSet,
															dsSchemaInfo As DataSet,
															ReportName As String,
															ReportDefinition As Stream,
															RunTimeLocalFields As Dictionary(Of String, Object),
															RunTimeLocalImages As Dictionary(Of String, Byte()),
															ReportSource As String,
															DesignFileName As String,
															Optional SQLCmdText As String = "",
															Optional Connection As Tortenix.Connector.Connection = Nothing
														) As Boolean

	' This check sits outside the Try, so a missing stream returns False before the form is shown
	' or any workspace is created.
	If ReportDefinition Is Nothing Then
		CoreFunctions.ShowErrorMessage("You have passed a blank Report Definition - Check that it has been Embedded", "Display Report")
		Return False
	End If

	Dim Workspace As AnalysisWorkspace
	Dim CurrentDataCollection As AnalysisDataCollection
	Dim AnalysisDocument As AnalysisDocument

	Try
		AnalysisBase.StandAloneMode = False

		tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()

		Dim myReportDocument As ReportDocument
		myReportDocument = New ReportDocument

		' The three handlers are attached before OpenDesign, so they are in place for any events
		' raised while the design loads and is processed.
		AddHandler myReportDocument.Progress, AddressOf ReportDocument_Progress
		AddHandler myReportDocument.ProcessReportObject, AddressOf ReportDocument_ProcessReportObject
		AddHandler myReportDocument.InsightGetPublishData, AddressOf ReportDocument_InsightGetPublishData

		myReportDocument.OpenDesign(ReportDefinition)
		myReportDocument.Design.asReport.ReportSource = ReportSource
		myReportDocument.Design.Name = ReportName
		myReportDocument.DesignFileName = DesignFileName

		'update the local fields values/text for this embedded report.
		If SQLCmdText <> "" Then
			myReportDocument.Design.asReport.SQL = SQLCmdText
		End If

		If Connection IsNot Nothing Then
			myReportDocument.Design.asReport.Connection = Connection
		End If

		Dim fldKey As String
		' Only local fields the report already defines receive values, so extra keys in
		' RunTimeLocalFields are ignored. If RunTimeLocalFields is Nothing, the exception is
		' caught below and the method returns False.
		For Each fldKey In myReportDocument.Design.asReport.LocalFieldDefinitions.Keys
			If RunTimeLocalFields.ContainsKey(fldKey) Then
				myReportDocument.Design.asReport.LocalFieldDefinitions(fldKey).DataValue = RunTimeLocalFields(fldKey)
			End If
		Next

		' Images are matched on each report image's ImageName, not on its dictionary key. Every
		' match is updated, so if RunTimeLocalImages holds "Logo" and two report images are named
		' "Logo", both receive the same byte array.
		For Each imageKey As String In RunTimeLocalImages.Keys
			For Each reportImageKey As String In myReportDocument.Design.asReport.AvailableImages.Keys
				If myReportDocument.Design.asReport.AvailableImages(reportImageKey).ImageName = imageKey Then
					myReportDocument.Design.asReport.AvailableImages(reportImageKey).ImageArray = RunTimeLocalImages(imageKey)
				End If
			Next
		Next

		' Uses the AddWorkspace overload that takes the supplied DataSet and schema. The tab style
		' is then reset and the ribbon switched to its "Document" tab.
		Workspace = AddWorkspace(ReportName, DataSource, dsSchemaInfo, ConnectorSharedData.curConnection, SQLCmdText)
		tcAnalysis.Style = UltraWinTabControl.UltraTabControlStyle.[Default]
		tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Document")

		' Takes the first tab of the new workspace rather than its selected tab.
		CurrentDataCollection = Workspace.tcWorkspace.Tabs(0).TabPage.Controls(0)

		AddHandler CurrentDataCollection.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
		AddHandler CurrentDataCollection.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
		AddHandler CurrentDataCollection.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
		AddHandler CurrentDataCollection.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver
		AddHandler CurrentDataCollection.DataRead, AddressOf AnalysisDataCollection_DataRead
		AddHandler CurrentDataCollection.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
		AddHandler CurrentDataCollection.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
		AddHandler CurrentDataCollection.MouseClicked, AddressOf Workspace_MouseClicked

		' If AttachDocument returns Nothing, nothing is displayed and the report menu tools are
		' not refreshed, yet the form is still shown and the method returns True.
		AnalysisDocument = CurrentDataCollection.AttachDocument(myReportDocument)

		If AnalysisDocument IsNot Nothing Then
			AnalysisDocument.Display()
			SetReportMenuTools()
			' Page navigation is shown only when the document reports individual sections.
			If AnalysisDocument.IndividualSections Then
				AnalysisDocument.ShowNavigation = True
			Else
				AnalysisDocument.ShowNavigation = False
			End If
		End If

		' Unlike Display, the form is shown only after the workspace and document are fully built.
		MyBase.Show()
		Return True
	Catch ex As Exception
		CoreFunctions.ShowErrorMessage(ex.Message, "Display Data")
		Return False

	End Try

End Function


''' <summary>
''' The three Display*Definition methods differ only in which Open*Definition method they call. Each
''' one shows the form first and keeps the wait cursor set while the definition opens.
''' </summary>
Public Sub DisplayQueryDefinition(DefinitionName As String)
	AnalysisBase.StandAloneMode = False
	tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()

	MyBase.Show()
	Application.DoEvents()

	Me.Cursor = Cursors.WaitCursor
	OpenQueryDefinition(DefinitionName)
	Me.Cursor = Cursors.Default
End Sub

Public Sub DisplayReportDefinition(DefinitionName As String)
	AnalysisBase.StandAloneMode = False
	tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()

	MyBase.Show()
	Application.DoEvents()

	Me.Cursor = Cursors.WaitCursor
	OpenReportDefinition(DefinitionName)
	Me.Cursor = Cursors.Default
End Sub

Public Sub DisplayLabelDefinition(DefinitionName As String)
	AnalysisBase.StandAloneMode = False
	tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()

	MyBase.Show()
	Application.DoEvents()

	Me.Cursor = Cursors.WaitCursor
	OpenLabelDefinition(DefinitionName)
	Me.Cursor = Cursors.Default
End Sub

#End Region

#Region "Analysis Toolbar Manager Events"
''' <summary>
''' Nothing runs while ProcessMenuTools is False. The three keys handled here open dialogs, and
''' every other key goes to the handler chain under Case Else.
''' </summary>
Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
	'what menu item was clicked
	If ProcessMenuTools = True Then
		Select Case e.Tool.Key
			Case "AboutTortenix"
				Dim frmAbout As New frmAbout
				frmAbout.StartPosition = FormStartPosition.CenterScreen
				frmAbout.ShowDialog()

			Case "Register"
				Dim TortenixAuth As New frmAuthentication
				TortenixAuth.ShowDialog()

			Case "SMTPSettings"
				' The SMTP settings object is created and loaded without validation only the first
				' time. Later clicks reuse it as it stands.
				If curSMTPSettings Is Nothing Then
					curSMTPSettings = New SMTPSettings
					curSMTPSettings.GetSettingsNoValidation()
				End If
				Dim SMTPSettings As New frmSMTPSettings
				SMTPSettings.ShowDialog()

			Case Else
				' The order of this chain decides which handler wins a key that more than one
				' could claim. Tools_Design and Tools_ContextMenu receive the whole event args,
				' and the result of Tools_DefinitionMenu, the last handler, is ignored.
				If RibbonExtender.ProcessStandardmenu(e.Tool.Key) = False Then
					If Tools_Data(e.Tool.Key) = False Then
						If Tools_Sections(e.Tool.Key) = False Then
							If Tools_EditDocuments(e.Tool.Key) = False Then
								If Tools_Documents(e.Tool.Key) = False Then
									If Tools_PageControl(e.Tool.Key) = False Then
										If Tools_Print(e.Tool.Key) = False Then
											If Tools_Design(e) = False Then
												If Tools_ContextMenu(e) = False Then
													Tools_DefinitionMenu(e)
												End If
											End If
										End If
									End If
								End If
							End If
						End If
					End If
				End If
		End Select
	End If
End Sub

Private Sub tbManager_ToolValueChanged(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles tbManager.ToolValueChanged
	' While SettingMenu is True, value changes are ignored, so changes made to the tools in that
	' state do not feed back into the document.
	If SettingMenu Then Exit Sub

	If ProcessMenuTools = True Then
		Select Case e.Tool.Key
			Case "ZoomPercentage"
				Dim dc As AnalysisDocument = GetCurrentAnalysisDocument()
				If dc IsNot Nothing Then
					' The combo's text is passed to SetZoom exactly as shown. The menu tools are
					' then refreshed from the document.
					dc.SetZoom(DirectCast(e.Tool, ComboBoxTool).Text)
					SetReportMenuTools()
				End If

			Case "PageNo"
				' An empty masked editor yields DBNull, which is skipped. Any other value is
				' converted with CInt before the page is set.
				If DirectCast(e.Tool, MaskedEditTool).Value IsNot DBNull.Value Then
					Dim dc As AnalysisDocument = GetCurrentAnalysisDocument()
					If dc IsNot Nothing Then
						dc.SetPageNo(CInt(DirectCast(e.Tool, MaskedEditTool).Value))
						SetReportMenuTools()
					End If
				End If
		End Select

		' Tools_Design runs for every value change that gets past the gate, whatever the key, and
		' its result is not used.
		Tools_Design(e)
	End If
End Sub
#End Region

#Region " Multi Page Changed "

''' <summary>
''' The document is found by following the selected tab down three levels: analysis, then workspace,
''' then data collection. The popup is closed before the chosen pages across and down are applied.
''' </summary>
Private Sub MnuSelectPages_PagesSelected(Sender As Object, e As EventArgs) Handles MnuSelectPages.PagesSelected
	Dim CurrentWorkspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls(0)
	Dim CurrentDataCollection As AnalysisDataCollection = CurrentWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0)
	Dim CurrentDocument As AnalysisDocument = CurrentDataCollection.tcDataCollection.SelectedTab.TabPage.Controls(0)
	DirectCast(tbManager.Tools("MultiPages"), PopupControlContainerTool).ClosePopup()
	CurrentDocument.SetColumnsAndRows(MnuSelectPages.PagesAcross, MnuSelectPages.PagesDown)
	SetReportMenuTools()
End Sub

#End Region

End Class
