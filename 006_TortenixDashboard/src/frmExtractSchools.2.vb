' Runs a wizard form that gathers criteria for extracting school records and sends the resulting
' query to an output the user picks. The constructor fills the lookup combos and the list of
' available activities. It also hides filter checkboxes and tabs according to the education
' parameters and the product. The Previous and Next toolbar tools step through the wizard tabs,
' and the tab-change handler turns those tools on or off. DoExtract takes the query text from
' GetSQL and sends it to an Excel export, a Word mail merge or the Insight analysis form,
' depending on the output radio buttons. The remaining handlers show or hide criteria controls and
' move activities between the available and selected list views.
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject
Imports Tortenix.Insight
Imports Infragistics.Win.UltraWinGrid
Imports System.Linq
Imports Microsoft.SqlServer.Server
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.Manager.DataObject
Imports Tortenix.Manager.DataProxy
Imports Infragistics.Win.UltraWinTree

Partial Public Class frmExtractSchools
    Inherits frmBase
	Implements IExtract


	''' <summary>
	''' When set, DoExtract passes this menu item to the mail merge or Insight instead of the first
	''' tblSchool communication info.
	''' </summary>
	Private _DynamicMenuItem As DynamicMenuItem
	Private Property DynamicMenuItem As DynamicMenuItem
		Get
			Return _DynamicMenuItem
		End Get
		Set(value As DynamicMenuItem)
			_DynamicMenuItem = value
		End Set
	End Property

	''' <summary>
	''' Stores the key "ExtractSchool" on the base form's m_FunctionKey field.
	''' </summary>
	Protected Overrides Sub SetFunctionKey()
		MyBase.m_FunctionKey = "ExtractSchool"
	End Sub

	Public Sub New()
		' InitializeComponent must run first, because every statement below touches
		' designer-created controls.
		Me.InitializeComponent()
		tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu

		'Initialisation of Toolbar
		tbManager.Tools("Previous").SharedProps.Enabled = False
		' The wizard opens on its first tab, so only Next starts enabled.
		tbManager.Tools("Next").SharedProps.Enabled = True

		' The Activities tab stays hidden until the lessons option is chosen in
		' rdoLessons_CheckedChanged.
		Me.tcWizard.Tabs("Activities").Visible = False

		'Setup lookup combos
		Call ComboLookup.LookupArea(Me.cbxArea)
		Call ComboLookup.LookupFunding(Me.cbxChargeCategory)
		Call ComboLookup.LookupSchoolType(Me.cbxSchoolType)
		Call ComboLookup.LookupDepartment(Me.cbxSector)
		Call ComboLookup.LookupSchool(Me.cbxSchoolSpecific)

		'Populate ActivityLookup
		Dim Activities As List(Of dtoActivityLookup)
		' The Using block disposes the Activity object once the lookup list has been read.
		Using BA As New Activity(Common.ConnectionKey)
			Activities = BA.ActivityLookup(False)
		End Using
		For Each dtoActy As dtoActivityLookup In Activities
			Dim li As Infragistics.Win.UltraWinListView.UltraListViewItem
			' Each item's key is the activity ID as text and its caption is the description, so
			' the ID travels with the item when it moves between lists.
			li = Me.lvAvailableActivities.Items.Add(dtoActy.ID.ToString, dtoActy.ActivityDsc)
		Next

		'Setup Visibility of controls depending upon parameters
		If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseArea = False Then
			chkArea.Visible = False
		End If
		If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseDepartment = False Then
			chkSector.Visible = False
		End If
		If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseFunding = False Then
			chkChargeCategory.Visible = False
		End If

		' On the Core product the Lessons and Ledger tabs are hidden, and Previous and Next step
		' past hidden tabs.
		If Common.Product.ProductID = TortenixProductID.Core Then
			tcWizard.Tabs("Lessons").Visible = False
			tcWizard.Tabs("Ledger").Visible = False
		End If

	End Sub


#Region "Toolbar & Tab Control Actions"

	Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick

		Select Case e.Tool.Key
			Case "Extract"
				Call DoExtract()
			Case "Quit"
				Me.DialogResult = DialogResult.Cancel
				Me.Close()
			Case "Previous"
				' Steps back one visible index and keeps going back over tabs whose Visible is
				' False, but never below 0. For example, from index 3 with index 2 hidden, tabInd
				' goes 2 then 1, and tab 1 is selected.
				If Me.tcWizard.SelectedTab.VisibleIndex > 0 Then
					Dim tabInd As Integer = Me.tcWizard.SelectedTab.VisibleIndex - 1
					Do While Me.tcWizard.VisibleTabs(tabInd).Visible = False And tabInd > 0
						tabInd -= 1
					Loop
					Me.tcWizard.VisibleTabs(tabInd).Selected = True
				End If
			Case "Next"
				' Extract becomes available as soon as Next is pressed once, even when the wizard
				' is already on its last tab.
				tbManager.Tools("Extract").SharedProps.Enabled = True
				' Mirrors Previous: it skips hidden tabs going forward and stops at
				' VisibleTabs.Count - 1.
				If Me.tcWizard.SelectedTab.VisibleIndex < Me.tcWizard.VisibleTabs.Count - 1 Then
					Dim tabInd As Integer = Me.tcWizard.SelectedTab.VisibleIndex + 1
					Do While Me.tcWizard.VisibleTabs(tabInd).Visible = False And tabInd < Me.tcWizard.VisibleTabs.Count - 1
						tabInd += 1
					Loop
					Me.tcWizard.VisibleTabs(tabInd).Selected = True
				End If
			Case Else
		End Select

	End Sub

	Private Sub tcWizard_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tcWizard.SelectedTabChanged
		If Me.tcWizard.SelectedTab.VisibleIndex = 0 Then
			tbManager.Tools("Previous").SharedProps.Enabled = False
		Else
			tbManager.Tools("Previous").SharedProps.Enabled = True
		End If
		' Next is disabled only when the selected tab's visible index is exactly 5.
		If Me.tcWizard.SelectedTab.VisibleIndex = 5 Then
			tbManager.Tools("Next").SharedProps.Enabled = False
		Else
			tbManager.Tools("Next").SharedProps.Enabled = True
		End If
	End Sub

#End Region

#Region "Extract"

	Private Sub DoExtract()

		' The query is built once and then used by every output branch below.
		Dim SQL As String = GetSQL()

		' If none of these radio buttons is checked, POLocation keeps the enum's default value. It
		' is read only in the Insight branch when there is no menu item.
		Dim POLocation As TortenixInsightOptionEnum = Nothing

		If rdoWrite.Checked Then
			POLocation = TortenixInsightOptionEnum.RichTextPanel
		ElseIf rdoEmail.Checked Then
			'Create EMail
			POLocation = TortenixInsightOptionEnum.Email
		ElseIf rdoSendSMS.Checked Then
			'Create SMS
			POLocation = TortenixInsightOptionEnum.SMS
		ElseIf rdoProduceLabels.Checked Then
			'Produce Labels
			POLocation = TortenixInsightOptionEnum.Label
		ElseIf rdoReport.Checked Then
			POLocation = TortenixInsightOptionEnum.PDFViewer
		ElseIf rdoMailMerge.Checked Then
			POLocation = TortenixInsightOptionEnum.WORDMailShot
		End If

		If rdoExcel.Checked Then

			'This is a spreadsheet so export the data, and create an empty grid in
			Dim Export As New CoreV4.Export
			' Export raises progress events, which Export_Progress shows on the status bar.
			AddHandler Export.Progress, AddressOf Export_Progress

			Dim cmdExtract As SqlCommand = New SqlCommand(SQL)
			cmdExtract.CommandType = System.Data.CommandType.Text
			' A timeout of 180 seconds allows long extracts to finish. The mail merge branch uses
			' the same setup.
			cmdExtract.CommandTimeout = 180

			Dim SQLManager As New CoreV4.SQLManager(Common.ConnectionKey)
			Dim saError As String = ""
			Dim ds As DataSet = SQLManager.ExecuteSelectQuery(cmdExtract, saError)

			' If the result has no tables, the query is treated as failed and the error text from
			' ExecuteSelectQuery is shown.
			If ds.Tables.Count = 0 Then

				CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & saError, "Extract Schools")

			Else

				Dim iNoOfTables As Nullable(Of Integer) = Nothing
				If Not ds Is Nothing Then iNoOfTables = ds.Tables.Count
				' The table count is passed to the schema lookup. FindRTFFields and the Excel
				' export then use that schema with the data.
				Dim dsSchema As DataSet = SQLManager.GetQuerySchemaInfo(cmdExtract, iNoOfTables, saError)
				SQLManager.FindRTFFields(ds, dsSchema)

				' Only the first result table is exported. It goes through the dgSQL grid, because
				' OpenInExcel takes a grid.
				dgSQL.DataSource = ds.Tables(0)
				Export.OpenInExcel(dgSQL, dsSchema)

			End If

		ElseIf rdoMailMerge.Checked Then

			Dim cmdExtract As SqlCommand = New SqlCommand(SQL)
			cmdExtract.CommandType = System.Data.CommandType.Text
			cmdExtract.CommandTimeout = 180

			Dim SQLManager As New CoreV4.SQLManager(Common.ConnectionKey)
			Dim saError As String = ""
			Dim ds As DataSet = SQLManager.ExecuteSelectQuery(cmdExtract, saError)

			If ds.Tables.Count = 0 Then

				CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & saError, "Extract Schools")

			Else

				Dim iNoOfTables As Nullable(Of Integer) = Nothing
				If Not ds Is Nothing Then iNoOfTables = ds.Tables.Count
				Dim dsSchema As DataSet = SQLManager.GetQuerySchemaInfo(cmdExtract, iNoOfTables, saError)
				SQLManager.FindRTFFields(ds, dsSchema)

				' The current user's name, job title and email are passed to the merge as extra
				' merge fields.
				Dim ExtendedProperties As New Dictionary(Of String, Object)
				ExtendedProperties.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
				ExtendedProperties.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
				ExtendedProperties.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)

				' There are three paths. A menu item with a document name merges straight from its
				' template stream. A menu item without a document name opens frmWordMailMerge with
				' its communication info. No menu item uses the tblSchool communication info and
				' the School Word document list.
				If Not DynamicMenuItem Is Nothing Then
					If DynamicMenuItem.DocumentName <> "" Then
						Dim Mailmerge As New CoreV4.ManageWord
						Mailmerge.DataSource = ds.Tables(0)
						Mailmerge.TemplateLocation = DynamicMenuItem.DocumentName
						Mailmerge.BaseTemplateLocation = ""
						Mailmerge.ComInfo = DynamicMenuItem.CommunicationInfo
						Mailmerge.ExtendedProperties = ExtendedProperties
						Mailmerge.MergeLetter(DynamicMenuItem.DocumentStream)
					Else
						Dim frm As New frmWordMailMerge
						frm.Display(DynamicMenuItem.CommunicationInfo, ds.Tables(0), ExtendedProperties)
					End If
				Else
					Dim lci As List(Of CommunicationInfo) = Common.PluginDefinition.GetCommunicationInfo("tblSchool")
					Dim frm As New frmWordMailMerge
					Dim TemplateBase As New DashboardCommunicationInfo
					Dim sl As List(Of String) = TemplateBase.GetMultipleWordDocumentList("School")
					' Only the first communication info returned for tblSchool is used.
					frm.Display(lci(0), ds.Tables(0), sl, "School", ExtendedProperties)
				End If
			End If

		Else

			' Every other output opens the Insight analysis form. Display returns False on
			' failure, and then an error message is shown.
			Dim frmI As New Insight.frmAnalysis

			If Not DynamicMenuItem Is Nothing Then
				Dim ExtendedProperties As New Dictionary(Of String, Object)
				ExtendedProperties.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
				ExtendedProperties.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
				ExtendedProperties.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)
				If Not frmI.Display(MenuCaption, SQL, DynamicMenuItem, ExtendedProperties) Then
					CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
				End If
			Else
				Dim lci As List(Of CommunicationInfo) = Common.PluginDefinition.GetCommunicationInfo("tblSchool")
				' Without a menu item, POLocation tells Insight which output to use.
				If Not frmI.Display(SQL, lci, POLocation) Then
					CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
				End If
			End If

		End If

	End Sub

	Private Sub Export_Progress(ByVal Msg As String, ByVal Value As Integer, ByVal MaxValue As Integer)
		' Maximum is written only when it changes, so repeated events with the same total don't
		' reset it.
		If StatusBar.Panels("Progress").ProgressBarInfo.Maximum <> MaxValue Then
			StatusBar.Panels("Progress").ProgressBarInfo.Maximum = MaxValue
		End If
		StatusBar.Panels("Message").Text = Msg
		StatusBar.Panels("Progress").ProgressBarInfo.Value = Value
		' DoEvents lets the status bar repaint while the export runs on the UI thread.
		System.Windows.Forms.Application.DoEvents()
	End Sub


#End Region

#Region "School :: Page 2"

	''' <summary>
	''' Six controls share this handler. It hides every combo and the criteria panel, then shows
	''' them again from the current state. All schools shows the panel plus the combo of each ticked
	''' filter. Specific school shows only the school combo.
	''' </summary>
	Private Sub rdoSchool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSchoolSpecific.CheckedChanged, rdoSchoolsAll.CheckedChanged, chkSchoolType.CheckedChanged, chkChargeCategory.CheckedChanged, chkSector.CheckedChanged, chkArea.CheckedChanged

		Me.cbxSchoolSpecific.Visible = False
		Me.cbxArea.Visible = False
		Me.cbxChargeCategory.Visible = False
		Me.cbxSector.Visible = False
		Me.cbxSchoolType.Visible = False

		Me.pnlSchoolCriteria.Visible = False

		If rdoSchoolsAll.Checked = True Then

			Me.pnlSchoolCriteria.Visible = True
			If chkArea.Checked = True Then
				Me.cbxArea.Visible = True
			End If
			If chkChargeCategory.Checked = True Then
				Me.cbxChargeCategory.Visible = True
			End If
			If chkSector.Checked = True Then
				Me.cbxSector.Visible = True
			End If
			If chkSchoolType.Checked = True Then
				Me.cbxSchoolType.Visible = True
			End If

		ElseIf rdoSchoolSpecific.Checked = True Then

			Me.cbxSchoolSpecific.Visible = True

		End If
	End Sub

#End Region

#Region "Lessons :: Tab 3"

	Private Sub rdoLessons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoIncludeActivityPlan.CheckedChanged, rdoIncludeLessons.CheckedChanged, rdoDontIncludeLessons.CheckedChanged, rdoLessons.CheckedChanged, rdoLessonsNone.CheckedChanged, rdoLessonNotRelevant.CheckedChanged
		' The handler does nothing while the tab control has no tabs.
		If Me.tcWizard.Tabs.Count <> 0 Then
			' Everything is reset first, and each branch re-shows only what its option needs. The
			' other three radio buttons in the Handles list leave everything hidden.
			Me.pnlLessons.Visible = False
			Me.rdoActivitiesSpecific.Enabled = False
			Me.pnlActivities.Visible = False
			Me.PDRLessons.Visible = False
			' With no lessons, activities are forced to "any" and the Activities tab is hidden, so
			' specific activities can't be chosen.
			If Me.rdoLessonsNone.Checked = True Then
				Me.PDRLessons.Visible = True
				Me.rdoActivitiesAny.Checked = True
				Me.tcWizard.Tabs("Activities").Visible = False
			ElseIf Me.rdoLessonNotRelevant.Checked = True Then
				Me.rdoActivitiesAny.Checked = True
				Me.tcWizard.Tabs("Activities").Visible = False
			ElseIf Me.rdoLessons.Checked = True Then
				Me.PDRLessons.Visible = True
				Me.pnlLessons.Visible = True
				Me.rdoActivitiesSpecific.Enabled = True
				Me.tcWizard.Tabs("Activities").Visible = True
			End If
			' The date range text is refreshed after every change, whichever branch ran.
			updateLessonDateRangeText()
		End If
	End Sub

	Private Sub rdoActivitiesSpecific_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoActivitiesSpecific.CheckedChanged

		' The activity picker panel is visible only while "specific activities" is checked.
		Me.pnlActivities.Visible = False

		If Me.rdoActivitiesSpecific.Checked = True Then
			Me.pnlActivities.Visible = True
		End If

	End Sub

	Private Sub btnActivityAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivityAdd.Click
		' Moves only the first selected item, even if several are selected. It is removed from the
		' available list before being added to the selected one.
		If Not Me.lvAvailableActivities.SelectedItems Is Nothing Then
			If Me.lvAvailableActivities.SelectedItems.Count > 0 Then
				Dim li As Infragistics.Win.UltraWinListView.UltraListViewItem = Me.lvAvailableActivities.SelectedItems(0)
				Me.lvAvailableActivities.Items.Remove(li)
				Me.lvSelectedActivities.Items.Add(li)
			End If
		End If
	End Sub

	Private Sub btnActivityAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivityAddAll.Click
		' The items are copied first, because clearing the list while enumerating its own
		' collection would change that collection mid-loop.
		Dim actyList As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)
		For Each actyItem As Infragistics.Win.UltraWinListView.UltraListViewItem In Me.lvAvailableActivities.Items
			actyList.Add(actyItem)
		Next
		Me.lvAvailableActivities.Items.Clear()
		For Each actyItem As Infragistics.Win.UltraWinListView.UltraListViewItem In actyList
			Me.lvSelectedActivities.Items.Add(actyItem)
		Next
	End Sub

	Private Sub btnActivityRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivityRemove.Click
		' Mirrors btnActivityAdd_Click, moving the first selected item back to the available list.
		If Not Me.lvSelectedActivities.SelectedItems Is Nothing Then
			If Me.lvSelectedActivities.SelectedItems.Count > 0 Then
				Dim li As Infragistics.Win.UltraWinListView.UltraListViewItem = Me.lvSelectedActivities.SelectedItems(0)
				Me.lvSelectedActivities.Items.Remove(li)
				Me.lvAvailableActivities.Items.Add(li)
			End If
		End If
	End Sub

	Private Sub btnActivityRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivityRemoveAll.Click
		' Same copy-then-clear pattern as Add All, but in the opposite direction.
		Dim actyList As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)
		For Each actyItem As Infragistics.Win.UltraWinListView.UltraListViewItem In Me.lvSelectedActivities.Items
			actyList.Add(actyItem)
		Next
		Me.lvSelectedActivities.Items.Clear()
		For Each actyItem As Infragistics.Win.UltraWinListView.UltraListViewItem In actyList
			Me.lvAvailableActivities.Items.Add(actyItem)
		Next
	End Sub

#End Region

End Class
