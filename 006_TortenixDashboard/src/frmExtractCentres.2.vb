' A wizard form gathers criteria for extracting centres, turns them into SQL text through the
' centre data layer, and sends the result to Excel, a Word mail merge, or the Insight analysis
' form. Toolbar clicks drive it: Next and Previous step through the visible wizard tabs, and
' Extract calls DoExtract. DoExtract validates the lesson date range, then calls GetSQL, which
' reads the form's controls into a dtoExtractCentreParameters and returns the command text from
' Centre.GetCentreExtract. The CheckedChanged handlers show and hide controls so that what the
' user sees lines up with the conditions GetSQL checks. When DynamicMenuItem is set, it changes
' both the mail merge path and the Insight path.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4


Partial Public Class frmExtractCentres
    Inherits Tortenix.CoreV4.frmBase
    Implements Tortenix.CoreV4.IExtract


    ''' <summary>
    ''' When this is not Nothing, DoExtract takes its template document and communication info from
    ''' it instead of looking up the plugin communication info for tblCentre.
    ''' </summary>
    Private Property DynamicMenuItem As Tortenix.CoreV4.DynamicMenuItem


    ''' <summary>
    ''' Stores this form's function key in the base class field m_FunctionKey.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "ExtractCentre"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
        ' The wizard opens on its first tab, so there is nothing to go back to yet.
        Me.tbManager.Tools.Item("Previous").SharedProps.Enabled = False


        ' Fills the filter combos up front; rdoCentre_CheckedChanged only toggles their visibility
        ' later.
        ComboLookup.LookupArea(cbxArea)
        ComboLookup.LookupFunding(cbxChargeCategory)
        ComboLookup.LookupDepartment(cbxSector)
        ComboLookup.LookupCentre(cbxCentreSpecific)


        ' Each activity is added with its ID as a string key. GetSQL turns these keys back into
        ' Guids with Guid.Parse, so the key format must stay as it is.
        Dim items As List(Of dtoActivityLookup)
        Using oData As New Activity(Common.ConnectionKey)
            items = oData.ActivityLookup(False)
        End Using
        For Each activity As dtoActivityLookup In items
            Dim item As Infragistics.Win.UltraWinListView.UltraListViewItem
            item = lvAvailableActivities.Items.Add(activity.ID.ToString, activity.ActivityDsc)
        Next

        ' A feature switched off in the education parameters hides its filter checkbox, so the
        ' user can't turn that filter on.
        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseArea = False Then
            chkArea.Visible = False
        End If


        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseDepartment = False Then
            chkSector.Visible = False
        End If


        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseFunding = False Then
            chkChargeCategory.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Maps toolbar tool keys to wizard navigation, extraction or closing with a Cancel result.
    ''' </summary>
    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "Extract"
                Me.DoExtract()
            Case "Quit"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            Case "Previous"
                ' Steps back one visible tab and re-enables Next. Previous is disabled again once
                ' the first tab is reached.
                If Me.tcWizard.SelectedTab.VisibleIndex > 0 Then
                    Me.tbManager.Tools.Item("Next").SharedProps.Enabled = True
                    Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex - 1).Selected = True
                End If
                If Me.tcWizard.SelectedTab.VisibleIndex = 0 Then
                    Me.tbManager.Tools.Item("Previous").SharedProps.Enabled = False
                End If
            Case "Next"
                ' Extract becomes available as soon as Next is pressed, whatever tab the user ends
                ' up on.
                Me.tbManager.Tools.Item("Extract").SharedProps.Enabled = True
                If Me.tcWizard.SelectedTab.VisibleIndex < Me.tcWizard.VisibleTabs.Count - 1 Then
                    Me.tbManager.Tools.Item("Previous").SharedProps.Enabled = True
                    Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex + 1).Selected = True
                End If
                ' Next is disabled by a fixed visible index of 4, not by the tab count. With five
                ' visible tabs, pressing Next on index 3 selects index 4 and turns Next off.
                If Me.tcWizard.SelectedTab.VisibleIndex = 4 Then
                    Me.tbManager.Tools.Item("Next").SharedProps.Enabled = False
                End If
        End Select
    End Sub

    Private Sub DoExtract()
        ' Date validation is skipped only when lessons are marked not relevant, which is the case
        ' where the date picker is hidden. A failed validation stops the extract before any SQL is
        ' built.
        If rdoLessonNotRelevant.Checked = False Then
            If PDRLessons.ValidateDateRange = False Then
                Exit Sub
            End If
        End If

        ' The SQL is built once here, and every output path below uses it.
        Dim sSQL As String = GetSQL()


        ' Only the Insight path without a DynamicMenuItem uses this value. If none of these radio
        ' buttons is checked, it stays at the enum's default.
        Dim outputFormat As TortenixInsightOptionEnum
        If Me.rdoWrite.Checked = True Then
            outputFormat = TortenixInsightOptionEnum.Letter
        ElseIf Me.rdoEmail.Checked = True Then
            outputFormat = TortenixInsightOptionEnum.Email
        ElseIf Me.rdoSendSMS.Checked = True Then
            outputFormat = TortenixInsightOptionEnum.SMS
        ElseIf Me.rdoProduceLabels.Checked = True Then
            outputFormat = TortenixInsightOptionEnum.Labels
        ElseIf Me.rdoReport.Checked = True Then
            outputFormat = TortenixInsightOptionEnum.Report
        ElseIf Me.rdoMailMerge.Checked = True Then
            outputFormat = TortenixInsightOptionEnum.MailMerge
        End If

        ' Excel path: the SQL is run here with a 180 second timeout and the first result table is
        ' exported. Progress events are routed to the status bar.
        If Me.rdoExcel.Checked Then
            Dim oExport As New Export
            AddHandler oExport.Progress, AddressOf Export_Progress

            Dim q As New SqlClient.SqlCommand(sSQL)
            q.CommandType = CommandType.Text
            q.CommandTimeout = 180
            Dim db As New SQLManager(CoreV4.Common.ConnectionKey)
            Dim ErrMessage As String = ""
            Dim DataExport As DataSet = db.ExecuteSelectQuery(q, ErrMessage)
            ' A result with no tables is treated as a failure, and the error text filled in by
            ' ExecuteSelectQuery is shown.
            If DataExport.Tables.Count = 0 Then
                ShowMessage("Extract Failed to Complete with message - " & ErrMessage, "Extract Centres")
            Else

                'get the show schema info for the tool
                Dim iNumTables As Integer? = Nothing
                If DataExport Is Nothing = False Then
                    iNumTables = DataExport.Tables.Count
                End If

                ' The schema info for the same command is used first to adjust RTF fields in the
                ' data and then to guide the Excel export.
                Dim dsShow As DataSet = db.GetQuerySchemaInfo(q, iNumTables, ErrMessage)

                'Set the RTF Fields correctly
                db.FindRTFFields(DataExport, dsShow)

                ' Only the first table is bound to the grid, and the export reads it from there.
                dgSQL.DataSource = DataExport.Tables(0)
                oExport.OpenInExcel(Me.dgSQL, dsShow)
            End If
        Else
            ' The mail merge path runs the query the same way as the Excel path, then hands the
            ' first table to Word.
            If Me.rdoMailMerge.Checked Then
                Dim q As New SqlClient.SqlCommand(sSQL)
                q.CommandType = CommandType.Text
                q.CommandTimeout = 180
                Dim db As New SQLManager(CoreV4.Common.ConnectionKey)
                Dim ErrMessage As String = ""
                Dim DataExport As DataSet = db.ExecuteSelectQuery(q, ErrMessage)
                If DataExport.Tables.Count = 0 Then
                    ShowMessage("Extract Failed to Complete with message - " & ErrMessage, "Extract Centres")
                Else

                    'get the show schema info for the tool
                    Dim iNumTables As Integer? = Nothing
                    If DataExport Is Nothing = False Then
                        iNumTables = DataExport.Tables.Count
                    End If

                    Dim dsShow As DataSet = db.GetQuerySchemaInfo(q, iNumTables, ErrMessage)

                    'Set the RTF Fields correctly
                    db.FindRTFFields(DataExport, dsShow)


                    ' These values describe the current user's contact (full name, position,
                    ' email) and travel with the data into the merge.
                    Dim ExtendedProperties As New Dictionary(Of String, Object)
                    ExtendedProperties.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
                    ExtendedProperties.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                    ExtendedProperties.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)

                    ' A DynamicMenuItem with a document name merges straight into that template
                    ' from its stream. Without a document name, the interactive merge form opens
                    ' with the item's communication info.
                    If DynamicMenuItem Is Nothing = False Then

                        If DynamicMenuItem.DocumentName <> "" Then
                            Dim oMerge As New Tortenix.CoreV4.ManageWord
                            oMerge.DataSource = DataExport.Tables(0)
                            oMerge.TemplateLocation = DynamicMenuItem.DocumentName
                            oMerge.BaseTemplateLocation = ""
                            oMerge.ComInfo = DynamicMenuItem.CommunicationInfo
                            oMerge.ExtendedProperties = ExtendedProperties
                            oMerge.MergeLetter(DynamicMenuItem.DocumentStream)
                        Else
                            Dim frmWordMerge As New frmWordMailMerge
                            frmWordMerge.Display(DynamicMenuItem.CommunicationInfo, DataExport.Tables(0), ExtendedProperties)
                        End If
                    Else
                        ' With no DynamicMenuItem, the first tblCentre communication entry and the
                        ' Centre document list are used, so the lookup is expected to return at
                        ' least one entry.
                        Dim commList As List(Of CommunicationInfo) = CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblCentre")
                        Dim frmWordMerge As New frmWordMailMerge
                        Dim newComm As DashboardCommunicationInfo = New DashboardCommunicationInfo
                        Dim documentList As List(Of String) = newComm.GetMultipleWordDocumentList("Centre")
                        frmWordMerge.Display(commList(0), DataExport.Tables(0), documentList, "Centre", ExtendedProperties)

                    End If

                End If

            Else

                ' The Insight path passes the SQL text itself rather than executed data;
                ' frmAnalysis runs it.
                Dim frmAnalyse As New Tortenix.Insight.frmAnalysis

                If DynamicMenuItem Is Nothing = False Then
                    Dim ExtendedProperties As New Dictionary(Of String, Object)
                    ExtendedProperties.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
                    ExtendedProperties.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                    ExtendedProperties.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)

                    ' A False result from Display is reported as a generic error.
                    If frmAnalyse.Display(Me.MenuCaption, sSQL, DynamicMenuItem, ExtendedProperties) = False Then
                        CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                    End If
                Else
                    Dim oCommList As List(Of CommunicationInfo) = CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblCentre")

                    ' Uses the output format picked from the radio buttons, together with all
                    ' tblCentre communication entries.
                    If frmAnalyse.Display(sSQL, oCommList, outputFormat) = False Then
                        CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                    End If
                End If


            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles progress events from Export and mirrors the message and value on the status bar.
    ''' </summary>
    Private Sub Export_Progress(ByVal Msg As String, ByVal Value As Integer, ByVal MaxValue As Integer)
        ' The maximum is reassigned only when it changes, so repeated events with the same total
        ' leave it alone.
        If Me.StatusBar.Panels("Progress").ProgressBarInfo.Maximum <> MaxValue Then
            Me.StatusBar.Panels("Progress").ProgressBarInfo.Maximum = MaxValue
        End If
        Me.StatusBar.Panels("Message").Text = Msg
        Me.StatusBar.Panels("Progress").ProgressBarInfo.Value = Value
        ' Lets the status bar repaint while the export runs on the UI thread.
        Application.DoEvents()
    End Sub

    'extraction of centre by specific criteria
    Private Sub rdoCentre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCentreSpecific.CheckedChanged, chkSector.CheckedChanged, chkChargeCategory.CheckedChanged, chkArea.CheckedChanged, rdoCentresAll.CheckedChanged
        cbxCentreSpecific.Visible = False
        cbxArea.Visible = False
        cbxChargeCategory.Visible = False
        cbxSector.Visible = False
        pnlCentreCriteria.Visible = False

        ' Area, sector and charge category combos appear only for the all-centres option and only
        ' when their checkbox is ticked. These are the same conditions under which GetSQL reads
        ' them.
        If rdoCentresAll.Checked Then
            pnlCentreCriteria.Visible = True
            If chkArea.Checked Then
                cbxArea.Visible = True
            End If
            If chkChargeCategory.Checked Then
                cbxChargeCategory.Visible = True
            End If
            If chkSector.Checked Then
                cbxSector.Visible = True
            End If
        Else 'specific
            If rdoCentreSpecific.Checked Then
                cbxCentreSpecific.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by all lesson option buttons. The panels are reset and then rebuilt from whichever
    ''' option is checked.
    ''' </summary>
    Private Sub rdoLessons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoLessons.CheckedChanged, rdoLessonsNone.CheckedChanged, rdoLessonNotRelevant.CheckedChanged, rdoIncludeActivityPlan.CheckedChanged, rdoIncludeLessons.CheckedChanged, rdoDontIncludeLessons.CheckedChanged
        'all available options are stored in the panel so set all to invisible
        Me.pnlLessons.Visible = False
        ' Choosing specific activities is possible only when lessons are included. Every other
        ' option forces "any activities".
        Me.rdoActivitiesSpecific.Enabled = False
        Me.pnlActivities.Visible = False

        Me.PDRLessons.Visible = False

        ' "No lessons" still needs the date picker, to define the period. "Not relevant" leaves it
        ' hidden, which matches the validation skip in DoExtract.
        If Me.rdoLessonsNone.Checked = True Then
            Me.rdoActivitiesAny.Checked = True
            Me.PDRLessons.Visible = True
        ElseIf Me.rdoLessonNotRelevant.Checked = True Then
            Me.rdoActivitiesAny.Checked = True
        ElseIf Me.rdoLessons.Checked Then
            Me.pnlLessons.Visible = True
            Me.rdoActivitiesSpecific.Enabled = True
            Me.PDRLessons.Visible = True
        End If

        ' need to update the labels displayed on the PDRLessons control depending on lesson selection
        Call updateLessonDateRangeText()


    End Sub


    ''' <summary>
    ''' Shows the activity pickers only while specific activities are selected.
    ''' </summary>
    Private Sub rdoActivitiesSpecific_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoActivitiesSpecific.CheckedChanged
        Me.pnlActivities.Visible = False

        If Me.rdoActivitiesSpecific.Checked = True Then
            Me.pnlActivities.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Moves only the first selected activity, even if several are selected.
    ''' </summary>
    Private Sub btnActivityAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivityAdd.Click
        If lvAvailableActivities.SelectedItems Is Nothing = False Then
            If lvAvailableActivities.SelectedItems.Count > 0 Then
                Dim item As Infragistics.Win.UltraWinListView.UltraListViewItem
                item = lvAvailableActivities.SelectedItems(0)
                Me.lvAvailableActivities.Items.Remove(item)
                Me.lvSelectedActivities.Items.Add(item)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The items are gathered into a separate list before the source is cleared, so the loop never
    ''' runs over a collection that is being emptied.
    ''' </summary>
    Private Sub btnActivityAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivityAddAll.Click
        Dim items As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)
        For Each item As Infragistics.Win.UltraWinListView.UltraListViewItem In Me.lvAvailableActivities.Items
            items.Add(item)
        Next
        Me.lvAvailableActivities.Items.Clear()

        For Each item As Infragistics.Win.UltraWinListView.UltraListViewItem In items
            Me.lvSelectedActivities.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' The reverse of btnActivityAdd_Click: the first selected item goes back to the available
    ''' list.
    ''' </summary>
    Private Sub btnActivityRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivityRemove.Click
        If lvSelectedActivities.SelectedItems Is Nothing = False Then
            If lvSelectedActivities.SelectedItems.Count > 0 Then
                Dim item As Infragistics.Win.UltraWinListView.UltraListViewItem
                item = lvSelectedActivities.SelectedItems(0)
                Me.lvSelectedActivities.Items.Remove(item)
                Me.lvAvailableActivities.Items.Add(item)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same copy-then-clear pattern as btnActivityAddAll_Click, in the opposite direction.
    ''' </summary>
    Private Sub btnActivityRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivityRemoveAll.Click
        Dim items As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)
        For Each item As Infragistics.Win.UltraWinListView.UltraListViewItem In Me.lvSelectedActivities.Items
            items.Add(item)
        Next
        Me.lvSelectedActivities.Items.Clear()

        For Each item As Infragistics.Win.UltraWinListView.UltraListViewItem In items
            Me.lvAvailableActivities.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Reads the form's state into extract parameters and returns the command text built by the
    ''' centre data layer. The SQL is not run here.
    ''' </summary>
    Private Function GetSQL() As String
        Dim extractCriteria As New dtoExtractCentreParameters

        extractCriteria.IncludeNotes = chkIncludeNotes.Checked
        extractCriteria.IncludeUserFields = chkIncludeUserFields.Checked


        ' The specific centre is set only for that option. With the all-centres option,
        ' SpecificCentre keeps its default.
        If rdoCentreSpecific.Checked Then
            extractCriteria.SpecificCentre = cbxCentreSpecific.Value
        End If

        ' These filters only apply when extracting across all centres, matching the combos
        ' shown by rdoCentre_CheckedChanged.
        If rdoCentresAll.Checked AndAlso chkArea.Checked Then
            extractCriteria.Area = cbxArea.Value
        End If

        If rdoCentresAll.Checked AndAlso chkSector.Checked Then
            extractCriteria.Department = cbxSector.Value
        End If

        If rdoCentresAll.Checked AndAlso chkChargeCategory.Checked Then
            extractCriteria.ChargeCategory = cbxChargeCategory.Value
        End If

        ' IncludeLessons is assigned only for the lessons and no-lessons options. For "not
        ' relevant" it keeps whatever default dtoExtractCentreParameters gives it.
        If (rdoLessons.Checked) Then
            extractCriteria.IncludeLessons = True
        Else
            If (rdoLessonsNone.Checked) Then
                extractCriteria.IncludeLessons = False
            End If
        End If


        ' Both branches copy the dates and provision type. Only the lessons branch adds a
        ' LessonDetail code.
        If Not extractCriteria.IncludeLessons = True Then
            ' if not including lessons
            extractCriteria.FromDate = PDRLessons.FromDate
            extractCriteria.ToDate = PDRLessons.ToDate

            ' In Visual Basic, comparing with Nothing tests against the type's default, so a
            ' provision type still at its default is not copied.
            If PDRLessons.ProvisionType <> Nothing Then extractCriteria.ProvisionType = PDRLessons.ProvisionType
        End If

        If extractCriteria.IncludeLessons = True Then
            extractCriteria.FromDate = PDRLessons.FromDate
            extractCriteria.ToDate = PDRLessons.ToDate

            If PDRLessons.ProvisionType <> Nothing Then extractCriteria.ProvisionType = PDRLessons.ProvisionType

            'activities / lesson detail
            If rdoDontIncludeLessons.Checked Then extractCriteria.LessonDetail = "D"
            ' LessonDetail codes: D leaves lesson detail out, A adds the activity plan, T adds the
            ' lessons. When none of these is checked, no code is set.
            If rdoIncludeActivityPlan.Checked Then extractCriteria.LessonDetail = "A"
            If rdoIncludeLessons.Checked Then extractCriteria.LessonDetail = "T"
        End If


        ' Activities are filtered only when specific activities are chosen and at least one is
        ' selected. Each key is parsed back into the Guid set in the constructor.
        If rdoActivitiesSpecific.Checked And lvSelectedActivities.Items.Count > 0 Then
            extractCriteria.ActivityList = New List(Of Guid)
            For Each selected As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSelectedActivities.Items
                extractCriteria.ActivityList.Add(Guid.Parse(selected.Key))
            Next
        End If

        Dim extraResults As dtoExtactResult
        Using oData As New Centre(Common.ConnectionKey)
            extraResults = oData.GetCentreExtract(extractCriteria)
        End Using

        ' Only the command text is returned. The caller decides how to run it.
        Return extraResults.CommandText

    End Function


    ''' <summary>
    ''' Changes the date picker captions to match taking or not taking lessons. For "not relevant"
    ''' the previous captions stay, but the picker is hidden then.
    ''' </summary>
    Private Sub updateLessonDateRangeText()
        ' sets the date ranges to the new text based on lesson options selected
        If rdoLessonsNone.Checked Then
            PDRLessons.CalendarDateRangeDescription = "Select Centres Not Taking Lessons during a Specified Period"
            PDRLessons.DateRangeDescription = "Select Centres Not Taking Lessons during a Specified Date Range"
            PDRLessons.SpecificDateDescription = "Select Centres Not Taking Lessons on as Specific Date"
        ElseIf rdoLessons.Checked Then
            PDRLessons.CalendarDateRangeDescription = "Select Centres Taking Lessons during a Specified Period"
            PDRLessons.DateRangeDescription = "Select Centres Taking Lessons during a Specified Date Range"
            PDRLessons.SpecificDateDescription = "Select Centres Taking Lessons on as Specific Date"
        End If

    End Sub

End Class
