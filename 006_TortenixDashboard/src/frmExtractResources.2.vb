' A multi-tab wizard form that builds a resource extract query and then either exports the results
' to Excel or opens them in the analysis form. The toolbar's Previous and Next buttons move
' between tabs, and Extract runs the extract. The checked boxes and radio buttons are copied into
' a dtoExtractResourceParameters object, and Resource.GetResourceExtract turns that into the SQL
' text. The CheckedChanged handlers show or hide the dependent filter controls. GetSQL reads the
' same ticks, combined with the hire type, so that hidden choices do not reach the query.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.Insight
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class frmExtractResources
    Inherits frmBase

    ''' <summary>
    ''' Overrides the base form's hook so that m_FunctionKey holds this form's fixed key.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ExtractResource"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu()


        ' Previous starts disabled. The Previous case disables it again whenever it returns to the
        ' first tab.
        With Me.tbManager.Tools("Previous")
            .SharedProps.Enabled = False
        End With
        ' Every combo is filled without a filter here. The category and group ValueChanged
        ' handlers later narrow the group and type lists.
        ComboLookup.LookupResourceCategory(cbxResourceCategory)
        ComboLookup.LookupResourceGroup(cbxResourceGroup)
        ComboLookup.LookupResourceType(cbxResourceType, False)
        ComboLookup.LookupSchool(cbxSchoolSpecific)
        ComboLookup.LookupTeacher(cbxTeacherSpecific)
        ComboLookup.LookupCentre(cbxCentreSpecific)

    End Sub


    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "Extract"
                DoExtract()
            Case "Quit"
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            Case "Previous"
                ' Going back from any tab other than the first always re-enables Next, because
                ' there is now a later tab to return to.
                If Me.tcWizard.SelectedTab.Index > 0 Then
                    Me.tbManager.Tools("Next").SharedProps.Enabled = True

                    Me.tcWizard.Tabs(Me.tcWizard.SelectedTab.Index - 1).Selected = True
                End If

                ' This is checked after the move, so stepping from tab 1 to tab 0 disables
                ' Previous.
                If Me.tcWizard.SelectedTab.Index = 0 Then
                    Me.tbManager.Tools("Previous").SharedProps.Enabled = False
                End If
            Case "Next"
                ' Extract becomes available as soon as Next is clicked once.
                Me.tbManager.Tools("Extract").SharedProps.Enabled = True
                If Me.tcWizard.SelectedTab.Index < Me.tcWizard.Tabs.Count - 1 Then
                    Me.tbManager.Tools("Previous").SharedProps.Enabled = True

                    Me.tcWizard.Tabs(Me.tcWizard.SelectedTab.Index + 1).Selected = True
                End If
                ' Next is disabled only on reaching the tab at index 4. For example, moving from 3
                ' to 4 greys it out.
                If Me.tcWizard.SelectedTab.Index = 4 Then
                    Me.tbManager.Tools("Next").SharedProps.Enabled = False
                End If
        End Select
    End Sub


    Private Sub DoExtract()
        ' If validation fails, nothing is built or run.
        If Not validateExtractParameters() Then
            Exit Sub
        End If

        Dim strSQL As String = GetSQL()

        ' Assigning Nothing gives the enum's default value, which is kept when neither output
        ' radio is checked.
        Dim eOption As TortenixInsightOptionEnum = Nothing
        If Me.rdoProduceLabels.Checked Then
            eOption = TortenixInsightOptionEnum.GenerateLabels
        ElseIf Me.rdoReport.Checked Then
            eOption = TortenixInsightOptionEnum.GenerateReport
        End If

        ' The Excel route runs the SQL here and exits. Every other choice hands the SQL to
        ' frmAnalysis below.
        If rdoExcel.Checked Then
            Dim e As New Export
            AddHandler e.Progress, AddressOf Export_Progress

            Dim cm As New Data.SqlClient.SqlCommand
            cm.CommandText = strSQL
            cm.CommandType = CommandType.Text
            ' Allows up to 180 seconds, because an extract query can run longer than the default
            ' timeout.
            cm.CommandTimeout = 180
            Dim sql As New SQLManager(Common.ConnectionKey)
            Dim strError As String = ""

            Dim ds As DataSet = sql.ExecuteSelectQuery(cm, strError)
            ' A result with no tables counts as failure, and the text left in strError is shown to
            ' the user.
            If ds.Tables.Count = 0 Then
                CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & strError, "Extract Resources")
            Else
                ' The schema from the same command goes both to FindRTFFields and to the export,
                ' along with the data.
                Dim ds_schema As DataSet = sql.GetQuerySchemaInfo(cm, ds?.Tables.Count, strError)
                sql.FindRTFFields(ds, ds_schema)
                ' The export reads from the grid, so the first table must be bound to it before
                ' OpenInExcel is called.
                dgSQL.DataSource = ds.Tables(0)
                e.OpenInExcel(dgSQL, ds_schema)
            End If
            Exit Sub
        End If

        Dim insight As New frmAnalysis
        If Not insight.Display(strSQL, eOption) Then
            CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
        End If


    End Sub

    Private Sub Export_Progress(ByVal Msg As String, ByVal Value As Integer, ByVal MaxValue As Integer)
        ' The maximum is updated before the value. If the maximum grows from 100 to 200 and the
        ' value is 150, setting the value first would fall outside the old range.
        If StatusBar.Panels("Progress").ProgressBarInfo.Maximum <> MaxValue Then StatusBar.Panels("Progress").ProgressBarInfo.Maximum = MaxValue

        StatusBar.Panels("Message").Text = Msg
        StatusBar.Panels("Progress").ProgressBarInfo.Value = Value
        ' Lets the status bar repaint while the export keeps the UI thread busy.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Everything is hidden first and then shown again along the chain category, group, type. Each
    ''' level is only offered once the level above it is ticked.
    ''' </summary>
    Private Sub chkResource_CheckedChanged(sender As Object, e As EventArgs) Handles chkResourceCategory.CheckedChanged, chkResourceGroup.CheckedChanged, chkResourceType.CheckedChanged
        Me.chkResourceGroup.Visible = False
        Me.chkResourceType.Visible = False

        Me.cbxResourceCategory.Visible = False
        Me.cbxResourceGroup.Visible = False
        Me.cbxResourceType.Visible = False

        If Me.chkResourceCategory.Checked Then
            Me.cbxResourceCategory.Visible = True
            Me.chkResourceGroup.Visible = True
            ' Each toggle reloads the groups, filtered by the selected category.
            ComboLookup.LookupResourceGroup(cbxResourceGroup, cbxResourceCategory.Value, False)
            If Me.chkResourceGroup.Checked Then
                Me.cbxResourceGroup.Visible = True
                Me.chkResourceType.Visible = True
                ComboLookup.LookupResourceType(cbxResourceType, cbxResourceGroup.Value, False)
                If Me.chkResourceType.Checked Then Me.cbxResourceType.Visible = True
            End If

        End If

        ' Clearing the group tick raises this handler again, and that call clears the type tick.
        ' Unticking the category therefore clears the whole chain.
        If Not Me.chkResourceCategory.Checked Then
            Me.chkResourceGroup.Checked = False
        End If
        If Not Me.chkResourceGroup.Checked Then Me.chkResourceType.Checked = False

    End Sub

    ''' <summary>
    ''' Handles both the hire radios and the specific ticks, so ticking a box shows or hides its
    ''' combo straight away.
    ''' </summary>
    Private Sub rdoHire_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchoolSpecific.CheckedChanged, rdoHirePupil.CheckedChanged, rdoHireSchool.CheckedChanged, rdoHireSchoolPupil.CheckedChanged, rdoHireTeacher.CheckedChanged, rdoHireCentre.CheckedChanged, rdoHireNotRelevant.CheckedChanged, chkCentreSpecific.CheckedChanged, chkTeacherSpecific.CheckedChanged
        Me.chkCentreSpecific.Visible = False
        Me.chkSchoolSpecific.Visible = False
        Me.chkTeacherSpecific.Visible = False

        Me.cbxCentreSpecific.Visible = False
        Me.cbxSchoolSpecific.Visible = False
        Me.cbxTeacherSpecific.Visible = False

        PDRHire.Visible = False
        ' The hire date range matters only when a hire type other than Not relevant is chosen.
        If Not Me.rdoHireNotRelevant.Checked Then PDRHire.Visible = True

        If Me.rdoHireSchool.Checked Then
            Me.chkSchoolSpecific.Visible = True
            Me.cbxSchoolSpecific.Visible = False
            ' The school tick and its combo are shared by two radios, so they are moved level with
            ' whichever radio is selected.
            Me.chkSchoolSpecific.Top = Me.rdoHireSchool.Top
            Me.cbxSchoolSpecific.Top = Me.rdoHireSchool.Top
            If Me.chkSchoolSpecific.Checked Then Me.cbxSchoolSpecific.Visible = True
        ElseIf Me.rdoHireSchoolPupil.Checked Then
            Me.chkSchoolSpecific.Visible = True
            Me.cbxSchoolSpecific.Visible = False
            Me.chkSchoolSpecific.Top = Me.rdoHireSchoolPupil.Top
            Me.cbxSchoolSpecific.Top = Me.rdoHireSchoolPupil.Top
            If Me.chkSchoolSpecific.Checked Then Me.cbxSchoolSpecific.Visible = True
        ElseIf Me.rdoHireTeacher.Checked Then
            Me.chkTeacherSpecific.Visible = True
            If Me.chkTeacherSpecific.Checked Then Me.cbxTeacherSpecific.Visible = True
        ElseIf Me.rdoHireCentre.Checked Then
            Me.chkCentreSpecific.Visible = True
            If Me.chkCentreSpecific.Checked Then Me.cbxCentreSpecific.Visible = True
        End If

    End Sub

    Private Function GetSQL() As String

        Dim params As New dtoExtractResourceParameters

        If Me.chkResourceCategory.Checked Then params.ResourceCategory = cbxResourceCategory.Value
        If Me.chkResourceGroup.Checked Then params.ResourceGroup = cbxResourceGroup.Value
        If Me.chkResourceType.Checked Then params.ResourceType = cbxResourceType.Value

        ' Maps the selected hire radio to a one-letter code for the parameter object.
        If Me.rdoHireNotRelevant.Checked Then
            params.HireLoanType = "N"
        ElseIf Me.rdoHirePupil.Checked Then
            params.HireLoanType = "P"
        ElseIf Me.rdoHireSchool.Checked Then
            params.HireLoanType = "S"
        ElseIf Me.rdoHireSchoolPupil.Checked Then
            params.HireLoanType = "X"
        ElseIf Me.rdoHireTeacher.Checked Then
            params.HireLoanType = "T"
        ElseIf Me.rdoHireCentre.Checked Then
            params.HireLoanType = "C"
        End If

        ' Hire dates are passed only when the hire type is not N.
        If Not (params.HireLoanType = "N") Then
            params.HireFromDate = PDRHire.FromDate
            params.HireToDate = PDRHire.ToDate
        End If

        ' Only the tick shown for the chosen hire type applies; a tick left set under another
        ' hire type is hidden and ignored.
        If Me.chkSchoolSpecific.Checked AndAlso (Me.rdoHireSchool.Checked OrElse Me.rdoHireSchoolPupil.Checked) Then params.SpecificVenueOrTeacher = cbxSchoolSpecific.Value
        If Me.chkCentreSpecific.Checked AndAlso Me.rdoHireCentre.Checked Then params.SpecificVenueOrTeacher = cbxCentreSpecific.Value
        If Me.chkTeacherSpecific.Checked AndAlso Me.rdoHireTeacher.Checked Then params.SpecificVenueOrTeacher = cbxTeacherSpecific.Value

        ' The repair date range is used only when the repair radio is checked.
        If rdoRepair.Checked Then
            params.Repair = True
            params.RepairFromDate = PDRRepair.FromDate
            params.RepairToDate = PDRRepair.ToDate
        End If

        Dim result As dtoExtactResult
        ' The Resource object is disposed after producing the extract. Only its CommandText is
        ' used as the SQL.
        Using x As New Resource(Common.ConnectionKey)
            result = x.GetResourceExtract(params)
        End Using

        Return result.CommandText

    End Function

    Private Sub cbxResourceCategory_ValueChanged(sender As Object, e As EventArgs) Handles cbxResourceCategory.ValueChanged
        ' Groups are reloaded only when the entered value matches a list item, so partly typed
        ' text does not filter the list.
        If cbxResourceCategory.IsItemInList Then ComboLookup.LookupResourceGroup(cbxResourceGroup, cbxResourceCategory.Value)
    End Sub

    Private Sub cbxResourceGroup_ValueChanged(sender As Object, e As EventArgs) Handles cbxResourceGroup.ValueChanged
        If cbxResourceGroup.IsItemInList Then ComboLookup.LookupResourceType(cbxResourceType, cbxResourceGroup.Value, False)
    End Sub

End Class
