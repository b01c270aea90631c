' Drives a wizard-style form that builds a teacher extract and sends the result to Excel, a Word
' mail merge or the analysis form. The constructor fills the lookup combos and the available
' activity, group and event list views. It then hides the filter check boxes that the education
' parameters switch off. Toolbar clicks move between the visible wizard tabs or start DoExtract,
' which validates the options, takes SQL text from GetSQL and routes it by the checked output
' radio button. When DynamicMenuItem is set, its document and communication details replace the
' teacher defaults on the merge and analysis paths.
Imports Tortenix.Core
Imports Tortenix.Connector
Imports Tortenix.IDataAccess
Imports Tortenix.Insight
Imports Tortenix.Manager.DataObject
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Models
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Partial Public Class frmExtractTeacher
    Inherits frmBase
    Implements IExtract


    ''' <summary>
    ''' Gives the base form the key "ExtractTeacher" for this screen through the inherited
    ''' m_FunctionKey field.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ExtractTeacher"
    End Sub


    ''' <summary>
    ''' Menu item whose document name, document stream and communication info steer the mail merge
    ''' and analysis paths. When it is Nothing, DoExtract falls back to the first teacher
    ''' communication info.
    ''' </summary>
    Private Property DynamicMenuItem As DynamicMenuItem
        Get
            Return _DynamicMenuItem
        End Get
        Set(value As DynamicMenuItem)
            _DynamicMenuItem = value
        End Set
    End Property


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu

        ' Previous starts disabled. The Next handler enables it once the wizard has moved forward.
        tbManager.Tools("Previous").SharedProps.Enabled = False

        'Control Field Visibility

        ComboLookup.LookupArea(cbxArea)
        ComboLookup.LookupDepartment(cbxDepartment)
        ' Area and department lookups are filled a second time because the school filters have
        ' their own combos.
        ComboLookup.LookupArea(cbxSchoolArea)
        ComboLookup.LookupDepartment(cbxSchoolDepartment)
        ComboLookup.LookupFaculty(cbxFaculty)
        ComboLookup.LookupSchool(cbxLessonSchool)
        ComboLookup.LookupActivity(cbxLessonActivity)
        ComboLookup.LookupCentre(cbxCentre)
        ComboLookup.LookupActivity(cbxCentreActivity)
        ComboLookup.LookupPayScale(cbxPayscaleType)

        Dim result As List(Of dtoActivityLookup)
        Using acts As New Activity(ConnectionKey)
            ' The Using block disposes the Activity object as soon as the lookup list is read,
            ' before the list view is filled.
            result = acts.ActivityLookup(False)
        End Using

        For Each act In result
            Dim item As Infragistics.Win.UltraWinListView.UltraListViewItem
            ' The ID as text becomes the item key and the description becomes the shown text.
            item = Me.lvAvailableActivities.Items.Add(act.ID.ToString, act.ActivityDsc)
        Next

        'Get all groups
        Dim groups As List(Of dtoGroupLookup)
        Using grps As New Group(ConnectionKey)
            groups = grps.GroupLookup(False)
        End Using

        For Each grp In groups
            Dim item As Infragistics.Win.UltraWinListView.UltraListViewItem
            item = Me.lvAvailableGroups.Items.Add(grp.ID.ToString, grp.Name)
        Next

        'Get all events
        Dim events As List(Of dtoEventShortLookup)
        Using ats As New Events(ConnectionKey)
            events = ats.EventLookup(False)
        End Using

        For Each atn In events
            Dim item As Infragistics.Win.UltraWinListView.UltraListViewItem
            item = Me.lvAvailableEvents.Items.Add(atn.ID.ToString, atn.EventTitle)
        Next

        'Adding Control Visibility
        If ParameterEducation.tblParameterEducation(ConnectionKey).UseArea = False Then
            chkArea.Visible = False
        End If

        ' Each setting is read again from tblParameterEducation. A switched-off department setting
        ' hides both the teacher and the school department check boxes.
        If ParameterEducation.tblParameterEducation(ConnectionKey).UseDepartment = False Then
            chkDepartment.Visible = False
            chkSchoolDepartment.Visible = False
        End If

        If ParameterEducation.tblParameterEducation(ConnectionKey).UseFaculty = False Then
            chkFaculty.Visible = False
        End If

        If ParameterEducation.tblParameterEducation(ConnectionKey).UsePayscales = False Then
            chkPayscaleType.Visible = False
        End If

    End Sub
    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick

        ' Keys not listed here fall through and do nothing.
        Select Case e.Tool.Key
            Case "Extract"
                DoExtract()
                Exit Sub
            Case "Quit"
                DialogResult = Windows.Forms.DialogResult.Cancel
                Close()
                Exit Sub
            Case "Previous"
                ' Previous moves only when not on the first visible tab, and it re-enables Next
                ' because a tab now lies ahead. For example, from VisibleIndex 2 it selects
                ' visible tab 1.
                If Me.tcWizard.SelectedTab.VisibleIndex > 0 Then
                    tbManager.Tools("Next").SharedProps.Enabled = True
                    tcWizard.VisibleTabs(tcWizard.SelectedTab.VisibleIndex - 1).Selected = True
                End If
                Exit Sub
            Case "Next"
                ' Extract is enabled on the first Next click, even when the last visible tab is
                ' already showing.
                tbManager.Tools("Extract").SharedProps.Enabled = True
                ' With 4 visible tabs, index 3 is the last one, so Next stops moving there.
                If Me.tcWizard.SelectedTab.VisibleIndex < tcWizard.VisibleTabs.Count - 1 Then
                    tbManager.Tools("Previous").SharedProps.Enabled = True
                    tcWizard.VisibleTabs(tcWizard.SelectedTab.VisibleIndex + 1).Selected = True
                End If
        End Select
    End Sub
    Private Sub DoExtract()

        Dim SQL As String
        '-- Validate Parameters
        If validateExtractParameters() = False Then Exit Sub
        SQL = GetSQL()
        If SQL = "" Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select valid options before running this extract", "Teacher Extract")
            Exit Sub
        End If

        ' Nothing gives the enum its zero value, so the option keeps that value when none of these
        ' radio buttons is checked. The option is only passed on along the analysis path without a
        ' menu item.
        Dim TortenixInsightOption As TortenixInsightOptionEnum = Nothing
        If rdoWrite.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.WORD
        ElseIf rdoEmail.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.OUTLOOK
        ElseIf rdoSendSMS.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.SMS
        ElseIf rdoProduceLabels.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.LABEL

        ElseIf rdoReport.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.REPORT

        ElseIf rdoMailMerge.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.MAILMERGE
        End If

        If rdoExcel.Checked = True Then 'Export to Excel
            Dim ex As New Export
            AddHandler ex.Progress, AddressOf Export_Progress

            Dim sqlc As New SqlClient.SqlCommand(SQL)
            sqlc.CommandType = CommandType.Text
            ' The 180-second timeout allows long extract queries to finish.
            sqlc.CommandTimeout = 180

            Dim sf As New SQLManager(CoreV4.Common.ConnectionKey)
            Dim errmsg As String = ""
            Dim ds As DataSet = sf.ExecuteSelectQuery(sqlc, errmsg)  'Need to talk to someone about making extracts more efficent
            ' A result with no tables is treated as failure, and errmsg carries the reason set by
            ' ExecuteSelectQuery.
            If ds.Tables.Count = 0 Then
                CoreV4.CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & errmsg, "Extract Teachers")
            Else

                Dim tces As New Nullable(Of Integer)
                If ds IsNot Nothing Then
                    tces = ds.Tables.Count
                End If

                ' The same command and the table count fetch schema information. FindRTFFields
                ' then uses that schema together with the data to mark rich-text fields before
                ' export.
                Dim ds2 As DataSet = sf.GetQuerySchemaInfo(sqlc, tces, errmsg)
                'TD 23744 - Find which fields are RTF
                sf.FindRTFFields(ds, ds2)

                ' Only the first result table is bound to the grid, and OpenInExcel exports from
                ' that grid using the schema.
                dgSQL.DataSource = ds.Tables(0)

                ex.OpenInExcel(dgSQL, ds2)
            End If
        Else
            ' The mail merge path repeats the Excel query, failure check and rich-text marking
            ' before merging.
            If rdoMailMerge.Checked = True Then
                'It is going to mail merge
                Dim sqlc As New SqlClient.SqlCommand(SQL)
                sqlc.CommandType = CommandType.Text
                sqlc.CommandTimeout = 180
                Dim sf As New SQLManager(CoreV4.Common.ConnectionKey)
                Dim errmsg As String = ""
                Dim ds As DataSet = sf.ExecuteSelectQuery(sqlc, errmsg)  'Need to talk to someone about making extracts more efficent
                If ds.Tables.Count = 0 Then
                    CoreV4.CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & errmsg, "Extract Teachers")
                Else

                    Dim tces As New Nullable(Of Integer)
                    If ds IsNot Nothing Then
                        tces = ds.Tables.Count
                    End If

                    Dim ds2 As DataSet = sf.GetQuerySchemaInfo(sqlc, tces, errmsg)
                    'TD 23744 - Find which fields are RTF
                    sf.FindRTFFields(ds, ds2)

                    Dim pdi As New Dictionary(Of String, Object)
                    ' User details go to the merge as extended properties keyed UserName, JobTitle
                    ' and UserEmailAddress. The name is first and last name joined by one space.
                    pdi.Add("UserName", CoreV4.Common.CurrenttblUser.tblContact.FirstName & " " & CoreV4.Common.CurrenttblUser.tblContact.LastName)
                    pdi.Add("JobTitle", CoreV4.Common.CurrenttblUser.tblContact.Position)
                    pdi.Add("UserEmailAddress", CoreV4.Common.CurrenttblUser.tblContact.Email)

                    If DynamicMenuItem IsNot Nothing Then
                        ' A document name means the merge goes straight into that template's
                        ' stream without showing the merge form. An empty name shows the merge
                        ' form instead.
                        If DynamicMenuItem.DocumentName <> "" Then
                            Dim wm As New ManageWord
                            wm.DataSource = ds.Tables(0)
                            wm.TemplateLocation = DynamicMenuItem.DocumentName
                            wm.BaseTemplateLocation = ""
                            wm.ComInfo = DynamicMenuItem.CommunicationInfo
                            wm.ExtendedProperties = pdi
                            wm.MergeLetter(DynamicMenuItem.DocumentStream)
                        Else
                            Dim wrd As New frmWordMailMerge
                            wrd.Display(DynamicMenuItem.CommunicationInfo, ds.Tables(0), pdi)
                        End If
                    Else
                        '-- Get default Communication details for Word Mail Merge - Teacher
                        Dim ci As List(Of CoreV4.CommunicationInfo) = CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblTeacher")
                        Dim wrd As New frmWordMailMerge
                        Dim dci As New DashboardCommunicationInfo
                        Dim strFileList As List(Of String) = dci.GetMultipleWordDocumentList("Teacher")

                        ' The default path takes the first teacher communication info entry and
                        ' offers the list of Word documents for "Teacher".
                        wrd.Display(ci(0), ds.Tables(0), strFileList, "Teacher", pdi)

                    End If
                End If
            Else
                'Send to Insight
                Dim frm As New frmAnalysis
                ' With a menu item, the analysis form gets the menu caption, the SQL and the user
                ' details. Otherwise it gets the SQL, the first teacher communication info entry
                ' and the option chosen above.
                If DynamicMenuItem IsNot Nothing Then
                    Dim pdi As New Dictionary(Of String, Object)
                    pdi.Add("UserName", CoreV4.Common.CurrenttblUser.tblContact.FirstName & " " & CoreV4.Common.CurrenttblUser.tblContact.LastName)
                    pdi.Add("JobTitle", CoreV4.Common.CurrenttblUser.tblContact.Position)
                    pdi.Add("UserEmailAddress", CoreV4.Common.CurrenttblUser.tblContact.Email)

                    ' A False result shows a generic error and ends the extract.
                    If frm.Display(Me.MenuCaption, SQL, DynamicMenuItem, pdi) = False Then
                        CoreV4.CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                        Exit Sub
                    End If
                Else
                    Dim ci As List(Of CoreV4.CommunicationInfo) = CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblTeacher")
                    If frm.Display(SQL, ci(0), TortenixInsightOption) = False Then
                        CoreV4.CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                        Exit Sub
                    End If

                End If

            End If
        End If

    End Sub
End Class
