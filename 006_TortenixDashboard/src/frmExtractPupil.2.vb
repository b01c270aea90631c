' A wizard form for choosing pupil extract criteria, which then runs the resulting query and sends
' the rows to Excel, a Word mail merge or an Insight analysis window. The constructor fills the
' combos and list views from lookups and hides the Hire and Courses tabs when the education
' parameters turn those features off. The toolbar's Next and Previous buttons walk the visible
' wizard tabs, and the tab-change handler resets the button states. The radio-button handlers show
' only the inputs that belong to the checked criterion. DoExtract validates, builds the SQL
' through GetSQL, and branches on the output radio buttons, using DynamicMenuItem's template and
' communication info when that property is set.
Imports System.Collections.Generic

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win

Imports Tortenix.CoreV4
Imports System.Data.SqlClient


Partial Public Class frmExtractPupil
    Inherits CoreV4.frmBase
    Implements CoreV4.IExtract

#Region "Variables"

    ''' <summary>
    ''' When set, the mail merge and Insight branches of DoExtract use this item's document, stream
    ''' and communication info. When it is Nothing, they fall back to the pupil defaults from the
    ''' plugin definition.
    ''' </summary>
    Private Property DynamicMenuItem As CoreV4.DynamicMenuItem

    Private m_Busy As Boolean

    ''' <summary>
    ''' Backs bsRecordSelect, which is dgInclude's data source, so rows shown in that grid are the
    ''' items of this list.
    ''' </summary>
    Private recordList As New List(Of RecordSelect)

#End Region
#Region "Formload"

    ''' <summary>
    ''' Overrides the base-form hook that identifies this screen; the key is stored in
    ''' m_FunctionKey.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "ExtractPupil"
    End Sub

    Public Sub New()
        InitializeComponent()

        Me.tbManager.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.LogoMenu

        ' The wizard opens on its first tab, so there is nothing to go back to yet.
        Me.tbManager.Tools("Previous").SharedProps.Enabled = False

        ComboLookup.LookupCentre(Me.cbxCentre)
        ComboLookup.LookupActivity(Me.cbxCentreActivity, "T")
        ComboLookup.LookupSubject(Me.cbxLessonSubject)
        ComboLookup.LookupSubject(Me.cbxCentreSubject)
        ComboLookup.LookupActivity(Me.cbxLessonActivity, "T")
        ComboLookup.LookupSchool(Me.cbxSchool)
        ComboLookup.LookupSchoolType(Me.cbxSchoolType)
        ComboLookup.LookupTeacher(Me.cbxTeacher)
        ComboLookup.LookupSchool(Me.cbxReceivesTuitionAtSchool)
        ComboLookup.LookupResourceGroup(Me.cbxResourceGroup)
        ComboLookup.LookupYears(Me.cbxAcademicYears)
        ComboLookup.LookupCourse(Me.cbxCourse)
        ' Must run after LookupCourse, because the module list is filtered by whatever course
        ' value the course combo holds at this moment.
        ComboLookup.LookupCourseModule(Me.cbxModule, Me.cbxCourse.Value)

        Using oSchool As New School(CoreV4.Common.ConnectionKey)
            m_listSchoolLookup = oSchool.SchoolLookup(False)
        End Using

        Using oCentre As New Centre(CoreV4.Common.ConnectionKey)
            m_listCentreLookup = oCentre.CentreLookup(False)
        End Using

        Using oGroup As New Group(CoreV4.Common.ConnectionKey)
            ' The group lookup is fetched twice: once into the form-level list here, and again
            ' below to fill the list view.
            m_listGroupLookup = oGroup.GroupLookup(False)

            bsRecordSelect.DataSource = recordList
            Me.dgInclude.DataSource = bsRecordSelect

            ' One in-memory table of activity type codes and captions is bound to both the centre
            ' and school activity type combos, so both offer the same three choices and default to
            ' "T".
            Dim oDT As New DataTable

            oDT.Columns.Add("ActivityType", GetType(System.String))
            oDT.Columns.Add("ActivityTypeDsc", GetType(System.String))
            oDT.Rows.Add(New Object() {"T", "Tuition Activity"})
            oDT.Rows.Add(New Object() {"C", "Course Activity"})
            oDT.Rows.Add(New Object() {"W", "Wider Opps"})

            Me.cbxCentreActivityType.DataSource = oDT
            Me.cbxCentreActivityType.ValueMember = "ActivityType"
            Me.cbxCentreActivityType.DisplayMember = "ActivityTypeDsc"
            ' Only the caption column is shown, and without a header, so the combo reads as a
            ' plain drop-down.
            Me.cbxCentreActivityType.DisplayLayout.Bands(0).Columns(0).Hidden = True
            Me.cbxCentreActivityType.DisplayLayout.Bands(0).ColHeadersVisible = False
            Me.cbxCentreActivityType.Value = "T"

            Me.cbxSchoolActivityType.DataSource = oDT
            Me.cbxSchoolActivityType.ValueMember = "ActivityType"
            Me.cbxSchoolActivityType.DisplayMember = "ActivityTypeDsc"
            Me.cbxSchoolActivityType.DisplayLayout.Bands(0).Columns(0).Hidden = True

            Me.cbxSchoolActivityType.Value = "T"

            Me.cbxSchoolActivityType.DisplayLayout.Bands(0).ColHeadersVisible = False


            Dim oGroupList As List(Of Tortenix.DataObject.dtoGroupLookup) = oGroup.GroupLookup(False)


            For Each g In oGroupList
                ' Each list view item is keyed by the group ID as a string, with the group name as
                ' its text.
                Dim x As UltraWinListView.UltraListViewItem = lvAvailableGroups.Items.Add(g.ID.ToString, g.Name)
            Next
        End Using

        Using oSubscription As New Subscription(CoreV4.Common.ConnectionKey)
            m_listSubscriptionLookup = oSubscription.SubscriptionLookup(False)


            For Each s In m_listSubscriptionLookup
                ' Subscriptions are listed the same way, keyed by ID and shown by name.
                Dim x As UltraWinListView.UltraListViewItem = lvAvailableSubscriptions.Items.Add(s.ID.ToString, s.Name)
            Next
        End Using

        Using oEvent As New Events(CoreV4.Common.ConnectionKey)
            m_listEventLookup = oEvent.EventLookup(False)

            For Each e In m_listEventLookup
                Dim x As UltraWinListView.UltraListViewItem = lvAvailableEvents.Items.Add(e.ID.ToString, e.EventTitle)
            Next
        End Using

        ' When resources are not in use, the record option whose value is "I" is removed and the
        ' Hire tab is hidden. The "I" option is treated elsewhere on this form as hire.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseResources = False Then
            'Hide Hire Option
            For Each o As Infragistics.Win.ValueListItem In optRecords.Items
                If o.DataValue = "I" Then
                    optRecords.Items.Remove(o)
                    ' Leaving the loop right after Remove avoids continuing a For Each over a
                    ' collection that has just changed.
                    Exit For
                End If
            Next
            Me.tcWizard.Tabs("Hire").Visible = False
        End If

        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseCourses = False Then
            Me.tcWizard.Tabs("Courses").Visible = False
        End If

    End Sub

#End Region
#Region "Control Events"

    Private Sub tbManager_ToolClick(sender As Object, e As ToolClickEventArgs) Handles tbManager.ToolClick

        ' Tool keys are matched as literal strings, so they must match the keys defined on
        ' tbManager.
        Select Case e.Tool.Key
            Case "Extract" 'Run Report to grid
                DoExtract()

            Case "Quit" 'Quit Screen
                Me.DialogResult = DialogResult.Cancel
                Me.Close()

            Case "Previous" 'Move to previous Wizard Page
                Dim id As Integer
                ' Nothing happens on the first tab apart from the check below that disables
                ' Previous.
                If Me.tcWizard.SelectedTab.VisibleIndex > 0 Then
                    Me.tbManager.Tools("Next").SharedProps.Enabled = True
                    ' While the tab before the selected one is not Visible, the selected tab's own
                    ' VisibleIndex is lowered by one, moving it past that tab.
                    While Not Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex - 1).Visible
                        With Me.tcWizard.SelectedTab
                            id = .VisibleIndex
                            .VisibleIndex = id - 1
                        End With
                    End While
                    ' Selecting the tab raises tcWizard_SelectedTabChanged, which resets the
                    ' button states for the new tab.
                    Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex - 1).Selected = True

                    ' If the newly selected tab is not Visible, selection keeps stepping back one
                    ' visible index at a time.
                    While Not Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex).Visible
                        Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex - 1).Selected = True
                    End While

                End If

                If Me.tcWizard.SelectedTab.VisibleIndex = 0 Then
                    Me.tbManager.Tools("Previous").SharedProps.Enabled = False
                End If

            Case "Next" 'Move to next Wizard Page
                Dim id As Integer
                ' Extract becomes available as soon as the user moves forward from any tab.
                Me.tbManager.Tools("Extract").SharedProps.Enabled = True
                ' This mirrors the Previous case: while the following tab is not Visible, the
                ' selected tab's VisibleIndex is raised by one.
                While Not Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex + 1).Visible
                    With Me.tcWizard.SelectedTab
                        id = .VisibleIndex
                        .VisibleIndex = id + 1
                    End With
                End While

                ' Advancing happens only when there is a tab after the current one, so the last
                ' tab stays selected.
                If Me.tcWizard.SelectedTab.VisibleIndex < Me.tcWizard.VisibleTabs.Count - 1 Then
                    Me.tbManager.Tools("Previous").SharedProps.Enabled = True
                    Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex + 1).Selected = True
                End If

                While Not Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex).Visible
                    Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex + 1).Selected = True
                End While

                ' These lines run after the selection has changed, so they override what
                ' SelectedTabChanged set. Next is switched off once the selected tab's visible
                ' index is 10.
                If Me.tcWizard.SelectedTab.VisibleIndex = 10 Then
                    Me.tbManager.Tools("Next").SharedProps.Enabled = False
                End If

        End Select

    End Sub

    ''' <summary>
    ''' The first tab disables Previous, the "Finish" tab disables Next, and every other tab enables
    ''' both.
    ''' </summary>
    Private Sub tcWizard_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tcWizard.SelectedTabChanged

        Select Case e.Tab.Key

            Case "Start"
                Me.tbManager.Tools("Previous").SharedProps.Enabled = False
                Me.tbManager.Tools("Next").SharedProps.Enabled = True

            Case "Finish"
                Me.tbManager.Tools("Next").SharedProps.Enabled = False
                Me.tbManager.Tools("Previous").SharedProps.Enabled = True

            Case Else
                Me.tbManager.Tools("Next").SharedProps.Enabled = True
                Me.tbManager.Tools("Previous").SharedProps.Enabled = True

        End Select

    End Sub

    Private Sub DoExtract()

        ' validateExtractParameters decides whether the chosen criteria can be run; on False
        ' nothing is queried.
        If validateExtractParameters() = False Then
            Return
        End If

        Dim SQL As String = GetSQL()

        ' If no delivery radio is checked, iOption keeps the enum's default value. It is only
        ' passed to Insight in the branch without a menu item.
        Dim iOption As CoreV4.TortenixInsightOptionEnum
        If rdoWrite.Checked Then
            iOption = CoreV4.TortenixInsightOptionEnum.Write
        ElseIf rdoEmail.Checked Then
            iOption = CoreV4.TortenixInsightOptionEnum.Email
        ElseIf rdoSendSMS.Checked Then
            iOption = CoreV4.TortenixInsightOptionEnum.SMS
        ElseIf rdoProduceLabels.Checked Then
            iOption = CoreV4.TortenixInsightOptionEnum.ProduceLabel
        ElseIf rdoReport.Checked Then
            iOption = CoreV4.TortenixInsightOptionEnum.Report
        ElseIf rdoMailMerge.Checked Then
            iOption = CoreV4.TortenixInsightOptionEnum.MailMerge
        End If

        ' The Excel and mail merge branches run the query here. The last branch hands the raw SQL
        ' text to Insight, which runs it itself.
        If rdoExcel.Checked Then

            Dim oExport As New Export

            AddHandler oExport.Progress, AddressOf Export_Progress

            Dim iDataSet As DataSet

            Dim SQLCmd As New SqlClient.SqlCommand(SQL)
            SQLCmd.CommandType = CommandType.Text
            ' The timeout is 180 seconds, allowing for large extracts.
            SQLCmd.CommandTimeout = 180

            Dim oSQL As New CoreV4.SQLManager(CoreV4.Common.ConnectionKey)

            Dim sMessage As String = ""
            iDataSet = oSQL.ExecuteSelectQuery(SQLCmd, sMessage)

            ' An empty table collection is taken as failure, and sMessage, filled by
            ' ExecuteSelectQuery, is shown to the user.
            If iDataSet.Tables.Count = 0 Then
                CoreV4.CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & sMessage, "Extract Pupils")
                Return

            End If

            ' The schema info comes from the same command and is matched against the result so
            ' FindRTFFields can mark the rich-text columns before export.
            Dim extractSchema As DataSet = oSQL.GetQuerySchemaInfo(SQLCmd, iDataSet?.Tables.Count, sMessage)
            oSQL.FindRTFFields(iDataSet, extractSchema)

            ' The export reads from the dgSQL grid, so the data has to be bound there before
            ' OpenInExcel runs.
            Me.dgSQL.DataSource = iDataSet.Tables(0)
            oExport.OpenInExcel(dgSQL, extractSchema)

        ElseIf rdoMailMerge.Checked Then
            Dim iDataSet As DataSet

            Dim SQLCmd As New SqlClient.SqlCommand(SQL)
            SQLCmd.CommandType = CommandType.Text
            SQLCmd.CommandTimeout = 180

            Dim oSQL As New CoreV4.SQLManager(CoreV4.Common.ConnectionKey)

            Dim sMessage As String = ""
            iDataSet = oSQL.ExecuteSelectQuery(SQLCmd, sMessage)

            If iDataSet.Tables.Count = 0 Then
                CoreV4.CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & sMessage, "Extract Pupils")
                Return
            End If

            Dim extractSchema As DataSet = oSQL.GetQuerySchemaInfo(SQLCmd, iDataSet?.Tables.Count, sMessage)

            oSQL.FindRTFFields(iDataSet, extractSchema)

            ' These keys carry the current user's name, job title and email to the merge as
            ' extended properties. The Insight branch builds the same three entries.
            Dim oDict As New Dictionary(Of String, Object)
            oDict.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
            oDict.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
            oDict.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)

            If Not DynamicMenuItem Is Nothing Then
                ' A menu item with a document name is merged straight into that template from its
                ' document stream, with no form shown. Otherwise the merge form opens with the
                ' item's communication info.
                If Not DynamicMenuItem.DocumentName = "" Then
                    Dim oMM As New ManageWord
                    oMM.DataSource = iDataSet.Tables(0)
                    oMM.TemplateLocation = DynamicMenuItem.DocumentName
                    oMM.BaseTemplateLocation = ""
                    oMM.ComInfo = DynamicMenuItem.CommunicationInfo
                    oMM.ExtendedProperties = oDict
                    oMM.MergeLetter(DynamicMenuItem.DocumentStream)
                Else
                    Dim oMM As New CoreV4.frmWordMailMerge
                    oMM.Display(DynamicMenuItem.CommunicationInfo, iDataSet.Tables(0), oDict)
                End If
            Else
                'Show the mail merge form with pupil default details
                Dim pupilMap = Common.PluginDefinition.GetCommunicationInfo("tblPupil")

                Dim oMM As New CoreV4.frmWordMailMerge
                Dim oDCI As New DashboardCommunicationInfo

                Dim oDocList As List(Of String) = oDCI.GetMultipleWordDocumentList("Pupil")
                ' The first pupil communication mapping is used, together with the list of Word
                ' documents registered for "Pupil".
                oMM.Display(pupilMap(0), iDataSet.Tables(0), oDocList, "Pupil", oDict)

            End If


        Else
            Dim oInsight As New Tortenix.Insight.frmAnalysis
            If DynamicMenuItem Is Nothing = False Then
                Dim oDict As New Dictionary(Of String, Object)
                oDict.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
                oDict.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                oDict.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)

                If oInsight.Display(MenuCaption, SQL, Me.DynamicMenuItem, oDict) = False Then
                    CoreV4.CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                End If
            Else
                Dim lPupilMap As List(Of Tortenix.CoreV4.CommunicationInfo) = Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblPupil")


                ' Only for one record per activity with record option "E" is a payer mapping
                ' added. It points Insight at the Payer name, address, email and phone columns so
                ' it can reach debtors as well as pupils.
                If Me.rdoRecordperActivity.Checked AndAlso Me.optRecords.Value = "E" Then
                    lPupilMap.Add(New CoreV4.CommunicationInfo("tblPupil", "PupilID", "DebtorContact", False, "Debtor", "Payer", "", "PayerTitle", "PayerFirstName", "PayerLastName", "", "PayerAddressLine1", "PayerAddressLine2", "PayerTown", "PayerCounty", "PayerPostCode", "", "PayerEmail", "PayerLandline1", "PayerMobile1", CoreV4.CommunicationInfo.MenuTypeSelectionEnum.ParentsCarers))
                End If

                ' A False result from Display is reported as a generic error; no detail is passed
                ' back here.
                If oInsight.Display(SQL, lPupilMap, iOption) = False Then
                    CoreV4.CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                End If
            End If


        End If

    End Sub

    ''' <summary>
    ''' Raised by Export while OpenInExcel runs. Maximum is only reassigned when it changes.
    ''' </summary>
    Private Sub Export_Progress(ByVal Msg As String, ByVal Value As Integer, ByVal MaxValue As Integer)

        If Not Me.StatusBar.Panels("Progress").ProgressBarInfo.Maximum = MaxValue Then Me.StatusBar.Panels("Progress").ProgressBarInfo.Maximum = MaxValue

        Me.StatusBar.Panels("Message").Text = Msg

        Me.StatusBar.Panels("Progress").ProgressBarInfo.Value = Value

        ' The export runs on the UI thread, so DoEvents lets the status bar repaint between
        ' progress calls.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Radio groups raise CheckedChanged for both the button being cleared and the one being set.
    ''' Hiding everything first means the end state depends only on which button is finally checked.
    ''' </summary>
    Private Sub rdoPupil_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoPupilAttendSchool.CheckedChanged, rdoRecordperPupil.CheckedChanged, rdoPupilAttendSchoolType.CheckedChanged, rdoRecordperActivity.CheckedChanged

        Me.cbxSchool.Visible = False
        Me.cbxSchoolType.Visible = False
        Me.pnlRecordperActivity.Visible = False

        Me.gbxStarterLeaver.Visible = False
        ' Hiding the starter/leaver box also resets its choice to "N", so a hidden selection
        ' cannot carry into the extract.
        Me.optStarterLeaver.Value = "N"

        Me.PDRPerPupilActivity.Visible = False

        If rdoPupilAttendSchool.Checked Then
            Me.cbxSchool.Visible = True
        ElseIf rdoPupilAttendSchoolType.Checked Then
            Me.cbxSchoolType.Visible = True
        End If

        If rdoRecordperActivity.Checked Then
            If Me.optRecords.Value <> "I" Then Me.gbxStarterLeaver.Visible = True 'Don't display starter leaver if hire
            Me.pnlRecordperActivity.Visible = True
            Me.PDRPerPupilActivity.Visible = True
            ' The date range caption is refreshed only when the per-activity range picker is being
            ' shown.
            updatePupilDateRangeText()

        End If

        ' Runs for every record-type change, so the include-in-results options always track the
        ' current selection.
        updateIncludeInResults()

    End Sub

    Private Sub rdoSchoolYear_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoSchoolYearAny.CheckedChanged, rdoSchoolYearYounger.CheckedChanged, rdoSchoolYearEqual.CheckedChanged, rdoSchoolYearAdults.CheckedChanged, rdoSchoolYearOlder.CheckedChanged, rdoKS1.CheckedChanged, rdoKS2.CheckedChanged, rdoKS3.CheckedChanged, rdoKS4.CheckedChanged, rdoKS5.CheckedChanged, rdoKSAny.CheckedChanged

        Me.txtSchoolYear.Visible = False

        If rdoSchoolYearEqual.Checked Then
            Me.txtSchoolYear.Visible = True
            ' The single year text box is moved level with whichever comparison radio is checked,
            ' so it appears beside that option.
            Me.txtSchoolYear.Top = Me.rdoSchoolYearEqual.Top
        ElseIf rdoSchoolYearOlder.Checked Then
            Me.txtSchoolYear.Visible = True
            Me.txtSchoolYear.Top = Me.rdoSchoolYearOlder.Top
        ElseIf rdoSchoolYearYounger.Checked Then
            Me.txtSchoolYear.Visible = True
            Me.txtSchoolYear.Top = Me.rdoSchoolYearYounger.Top
        End If

        ' The year group box is hidden only when both the school-year and key-stage groups are set
        ' to Any. Any other combination shows it.
        If rdoSchoolYearAny.Checked = False OrElse rdoKSAny.Checked = False Then
            Me.gbxYear.Visible = True

        Else
            Me.gbxYear.Visible = False

        End If

    End Sub


    Private Sub rdoLesson_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoLessonNotAttend.CheckedChanged, rdoLessonAny.CheckedChanged, rdoSchoolActivityType.CheckedChanged, _
        rdoLessonSubject.CheckedChanged, rdoLessonActivity.CheckedChanged, rdoLessonNotRelevant.CheckedChanged

        ' As in the pupil handler, every dependent control is hidden first and then only those for
        ' the checked lesson option are shown.
        Me.cbxLessonActivity.Visible = False
        Me.cbxLessonSubject.Visible = False
        Me.cbxSchoolActivityType.Visible = False

        Me.PDRSchoolLesson.Visible = False

        Me.cbxReceivesTuitionAtSchool.Visible = False

        If rdoLessonActivity.Checked Then
            Me.cbxLessonActivity.Visible = True
            Me.PDRSchoolLesson.Visible = True
        ElseIf rdoSchoolActivityType.Checked Then
            Me.cbxSchoolActivityType.Visible = True
            Me.PDRSchoolLesson.Visible = True
        ElseIf rdoLessonSubject.Checked Then
            Me.cbxLessonSubject.Visible = True
            Me.PDRSchoolLesson.Visible = True
        ElseIf rdoLessonAny.Checked Then
            Me.PDRSchoolLesson.Visible = True
        ElseIf rdoLessonNotAttend.Checked Then
            Me.PDRSchoolLesson.Visible = True

        ElseIf rdoReceivesTuitionAtSchool.Checked Then
            Me.cbxReceivesTuitionAtSchool.Visible = True
            Me.PDRSchoolLesson.Visible = True
        End If

        ' Called on every change, including "not relevant", so the date range caption follows the
        ' current lesson choice.
        updateSchoolLessonDateRangeText()

    End Sub
#End Region

End Class
