' A wizard form that builds an opportunity extract query from a status and optional created and
' closed date ranges, then sends the results to Excel, a Word mail merge or the Insight analysis
' form. Toolbar clicks move between wizard tabs and start DoExtract, which gets its SQL from
' GetSQL and branches on the checked output option. The Display overloads can store a dynamic menu
' item and caption and preselect an output option before showing the form. DoExtract later reads
' those stored fields to choose between template-driven and top-level merges or Insight calls, and
' export progress events update the status bar.
Imports Tortenix.CoreV4

Public Class frmExtractOpportunities
    Inherits Tortenix.CoreV4.frmBase
    Implements Tortenix.CoreV4.IExtract

    ''' <summary>
    ''' Stays Nothing unless the three-argument Display gets a non-null item; DoExtract treats
    ''' Nothing as the top-level case that looks up opportunity communication info itself.
    ''' </summary>
    Private Property DynamicMenuItem As Tortenix.CoreV4.DynamicMenuItem

#Region "Properties"
    Protected Overrides Sub SetFunctionKey()
        ' Identifies this form to the base class by setting the inherited m_FunctionKey field.
        Me.m_FunctionKey = "ExtractOpportunity"
    End Sub

    ''' <summary>
    ''' Set only together with DynamicMenuItem and passed on only in the Insight dynamic-menu
    ''' branch.
    ''' </summary>
    Private MenuCaption As String
#End Region
#Region "Constructor"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.tbManager.Ribbon.ApplicationMenuButtonImage = Tortenix.CoreV4.StyleManager.LogoMenu()

        ' The wizard opens on its first tab, so there is nothing to go back to; the Previous
        ' handler disables this again whenever index 0 is reached.
        Me.tbManager.Tools("Previous").SharedProps.Enabled = False


    End Sub
#End Region

#Region "Toolbars"
    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick

        ' These keys must match the tool keys defined on tbManager, or the click is silently
        ' ignored.
        Select Case e.Tool.Key
            Case "Extract"
                DoExtract()
            Case "Quit"

                ' Setting Cancel before closing lets a caller that shows the form modally tell a
                ' quit apart from other results.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

                Me.Close()
            Case "Previous"
                ' After stepping back the last tab is no longer shown, so Next is re-enabled.
                If Me.tcWizard.SelectedTab.VisibleIndex > 0 Then
                    Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex - 1).Selected = True
                    Me.tbManager.Tools("Next").SharedProps.Enabled = True
                End If

                If Me.tcWizard.SelectedTab.VisibleIndex = 0 Then
                    Me.tbManager.Tools("Previous").SharedProps.Enabled = False
                End If
            Case "Next"
                ' Extract becomes available on the first Next click, even if the selected tab does
                ' not change.
                Me.tbManager.Tools("Extract").SharedProps.Enabled = True
                If Me.tcWizard.SelectedTab.VisibleIndex < Me.tcWizard.VisibleTabs.Count - 1 Then

                    Me.tcWizard.VisibleTabs(Me.tcWizard.SelectedTab.VisibleIndex + 1).Selected = True
                    Me.tbManager.Tools("Previous").SharedProps.Enabled = True
                End If

                ' The fixed index 2 disables Next on the third visible tab, which is the last one
                ' only while exactly three tabs are visible.
                If Me.tcWizard.SelectedTab.VisibleIndex = 2 Then
                    Me.tbManager.Tools("Next").SharedProps.Enabled = False

                End If
        End Select

    End Sub

#End Region

#Region "Methods"
    Private Sub DoExtract()

        Dim strSQL As String = GetSQL()


        ' Stays None if no option is checked; only the Insight branch without a menu item reads
        ' this value.
        Dim TortenixInsightOption As CoreV4.TortenixInsightOptionEnum = TortenixInsightOptionEnum.None

        If Me.rdoWrite.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.LetterOption
        ElseIf Me.rdoEmail.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.EmailOption
        ElseIf Me.rdoSendSMS.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.SMSOption
        ElseIf Me.rdoProduceLabels.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.LabelOption
        ElseIf Me.rdoReport.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.ReportOpion
        ElseIf Me.rdoMailMerge.Checked Then
            TortenixInsightOption = TortenixInsightOptionEnum.MailMerge
        End If

        If Me.rdoExcel.Checked Then
            Dim tmpExport As New Tortenix.CoreV4.Export
            AddHandler tmpExport.Progress, AddressOf Export_Progress

            Dim cmd As New SqlClient.SqlCommand(strSQL)
            cmd.CommandType = CommandType.Text
            ' Allows the extract query up to 180 seconds before the command times out.
            cmd.CommandTimeout = 180

            Dim tmpMan As New SQLManager(Common.ConnectionKey)
            Dim strMessage As String = ""

            Dim ds As DataSet = tmpMan.ExecuteSelectQuery(cmd, strMessage)
            ' An empty table collection is taken as failure, and strMessage carries the reason
            ' filled in by ExecuteSelectQuery.
            If ds.Tables.Count = 0 Then
                CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & strMessage, "Extract Opportunities")
                Exit Sub
            End If

            ' The schema is read for the same command so FindRTFFields and the Excel export know
            ' the column details.
            Dim dsSchema As DataSet = tmpMan.GetQuerySchemaInfo(cmd, ds?.Tables.Count, strMessage)


            tmpMan.FindRTFFields(ds, dsSchema)

            ' OpenInExcel works from the grid, so the first result table must be bound to it
            ' before exporting.
            Me.dgSQL.DataSource = ds.Tables(0)

            tmpExport.OpenInExcel(Me.dgSQL, dsSchema)

        ElseIf Me.rdoMailMerge.Checked Then

            Dim cmd As New SqlClient.SqlCommand(strSQL)
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 180

            Dim tmpMan As New SQLManager(Common.ConnectionKey)
            Dim strMessage As String = ""

            Dim ds As DataSet = tmpMan.ExecuteSelectQuery(cmd, strMessage)
            If ds.Tables.Count = 0 Then
                CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & strMessage, "Extract Opportunities")
                Exit Sub
            End If

            Dim dsSchema As DataSet = tmpMan.GetQuerySchemaInfo(cmd, ds?.Tables.Count, strMessage)


            tmpMan.FindRTFFields(ds, dsSchema)

            Dim Extended As New Dictionary(Of String, Object)
            ' The merge gets the current user's details; for example, FirstName "Ann" and LastName
            ' "Lee" give UserName "Ann Lee".
            Extended.Add("UserName", (Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName))
            Extended.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
            Extended.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)

            If Me.DynamicMenuItem IsNot Nothing Then
                ' A non-empty DocumentName merges straight into that template with ManageWord;
                ' otherwise the user picks through the mail merge form.
                If Me.DynamicMenuItem.DocumentName <> "" Then

                    Dim tmpman2 As New ManageWord()

                    tmpman2.DataSource = ds.Tables(0)

                    tmpman2.TemplateLocation = Me.DynamicMenuItem.DocumentName


                    tmpman2.BaseTemplateLocation = ""

                    tmpman2.ComInfo = Me.DynamicMenuItem.CommunicationInfo

                    tmpman2.ExtendedProperties = Extended


                    ' The merge is driven by the menu item's document stream together with the
                    ' properties set above.
                    tmpman2.MergeLetter(Me.DynamicMenuItem.DocumentStream)

                Else

                    Dim tmpMailMerge As New Tortenix.CoreV4.frmWordMailMerge
                    tmpMailMerge.Display(Me.DynamicMenuItem.CommunicationInfo, ds.Tables(0), Extended)
                End If
            Else
                ' Without a menu item the first communication info for tblopportunity is used, so
                ' this list needs at least one entry.
                Dim lstComInfos = Common.PluginDefinition.GetCommunicationInfo("tblopportunity")

                'Display the mail merge selection for top level merge
                Dim tmpMailMerge As New Tortenix.CoreV4.frmWordMailMerge
                Dim dashCommunicationInfo As New DashboardCommunicationInfo
                ' The Opportunity document list is offered so the user can choose which Word
                ' template to merge.
                Dim lstDocs As List(Of String) = dashCommunicationInfo.GetMultipleWordDocumentList("Opportunity")
                tmpMailMerge.Display(lstComInfos(0), ds.Tables(0), lstDocs, "Opportunity", Extended)
            End If

        Else

            ' Every remaining option, such as letters, email, SMS, labels or reports, goes to
            ' Insight with the raw SQL rather than a loaded DataSet.
            Dim tmpAnalysis As New Tortenix.Insight.frmAnalysis


            If Me.DynamicMenuItem IsNot Nothing Then
                'Insight
                Dim Extended As New Dictionary(Of String, Object)
                Extended.Add("UserName", (Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName))
                Extended.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                Extended.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)

                ' Display returning False is the only failure signal here, and it is shown to the
                ' user as a generic error.
                If Not tmpAnalysis.Display(Me.MenuCaption, strSQL, Me.DynamicMenuItem, Extended) Then
                    CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                End If
            Else
                Dim lstComInfos = Common.PluginDefinition.GetCommunicationInfo("tblopportunity")
                ' Without a menu item Insight is told which output was chosen through the option
                ' enum set earlier.
                If Not tmpAnalysis.Display(strSQL, lstComInfos(0), TortenixInsightOption) Then
                    CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                End If
            End If

        End If

    End Sub
    Private Sub Export_Progress(Msg As String, Value As Integer, MaxValue As Integer)

        ' Maximum is only rewritten when it changes, so repeated progress events with the same
        ' total leave it alone.
        If Me.StatusBar.Panels("Progress").ProgressBarInfo.Maximum <> MaxValue Then
            Me.StatusBar.Panels("Progress").ProgressBarInfo.Maximum = MaxValue
        End If

        Me.StatusBar.Panels("Message").Text = Msg
        Me.StatusBar.Panels("Progress").ProgressBarInfo.Value = Value
        ' The export runs on the UI thread, so DoEvents lets the status bar repaint between
        ' progress updates.
        Application.DoEvents()
    End Sub

    Private Function GetSQL() As String

        Dim dtoExtractParameters As New DataObject.dtoExtractOpportunityParameters

        ' CByte throws an OverflowException if the status value lies outside 0 to 255.
        dtoExtractParameters.Status = CByte(Me.optStatus.Value)

        If Me.chkCreatedDate.Checked Then
            dtoExtractParameters.CreatedDateFrom = Me.dtpCreatedDateFrom.Value
            dtoExtractParameters.CreatedDateTo = Me.dtpCreatedDateTo.Value
        Else
            ' An unchecked box clears both bounds, even if the hidden pickers still hold dates.
            dtoExtractParameters.CreatedDateFrom = Nothing
            dtoExtractParameters.CreatedDateTo = Nothing
        End If

        If Me.chkClosedDate.Checked Then
            dtoExtractParameters.ClosedDateFrom = Me.dtpClosedDateFrom.Value
            dtoExtractParameters.ClosedDateTo = Me.dtpClosedDateTo.Value
        Else
            dtoExtractParameters.ClosedDateFrom = Nothing
            dtoExtractParameters.ClosedDateTo = Nothing
        End If


        Dim dtoResult As DataObject.dtoExtactResult
        ' The Opportunity object is disposed right after building the query; only its CommandText
        ' is returned, and the SQL runs later in DoExtract.
        Using tmpOpportunity As New Opportunity(CoreV4.Common.ConnectionKey)
            dtoResult = tmpOpportunity.GetOpportunityExtract(dtoExtractParameters)
        End Using


        Return dtoResult.CommandText
    End Function
#End Region
#Region "IMyForm"


    ''' <summary>
    ''' Shows the form with no menu item, so DoExtract uses its top-level branches.
    ''' </summary>
    Public Shadows Sub Display() Implements IExtract.Display

        MyBase.Show()
    End Sub
    Public Shadows Sub Display(DynamicMenuItem As CoreV4.DynamicMenuItem, MenuCaption As String) Implements IExtract.Display
        ' Forwards with an empty Options string so all menu-item handling lives in one overload.
        Display(DynamicMenuItem, MenuCaption, "")
    End Sub
    Public Shadows Sub Display(DynamicMenuItem As CoreV4.DynamicMenuItem, MenuCaption As String, Options As String) Implements IExtract.Display

        If DynamicMenuItem IsNot Nothing Then
            Me.DynamicMenuItem = DynamicMenuItem
            Me.MenuCaption = MenuCaption

            ' Each menu type preselects the matching output option; types not listed keep the
            ' designer default.
            Select Case DynamicMenuItem.DynamicMenuType
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.DynamicMenuWriteToCustom, CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.DynamicMenuWriteToRecord
                    Me.rdoWrite.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.DynamicMenuProduceLableCustom, CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.DynamicMenuProduceLableRecord
                    Me.rdoProduceLabels.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.DynamicMenuEmailRecord
                    Me.rdoEmail.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.DynamicMenuSMSCustom
                    Me.rdoSendSMS.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.DynamicMenuMailMerge, CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.DynamicMenuMultiMailMerge
                    Me.rdoMailMerge.Checked = True

            End Select
        End If


        ' Show is modeless, so Display returns straight away and the extract runs later from the
        ' toolbar.
        MyBase.Show()

    End Sub

#End Region
#Region "Events"
    Private Sub chkCreatedDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreatedDate.CheckedChanged
        ' Only visibility follows the checkbox; GetSQL reads the checkbox itself to decide whether
        ' the dates apply.
        Me.lblCreatedDateFrom.Visible = Me.chkCreatedDate.Checked
        Me.dtpCreatedDateFrom.Visible = Me.chkCreatedDate.Checked
        Me.lblCreatedDateTo.Visible = Me.chkCreatedDate.Checked
        Me.dtpCreatedDateTo.Visible = Me.chkCreatedDate.Checked

    End Sub
    Private Sub chkClosedDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkClosedDate.CheckedChanged
        ' Same pattern as the created-date range: the closed-date pickers show only while their
        ' checkbox is ticked.
        Me.lblClosedDateFrom.Visible = Me.chkClosedDate.Checked
        Me.dtpClosedDateFrom.Visible = Me.chkClosedDate.Checked
        Me.lblClosedDateTo.Visible = Me.chkClosedDate.Checked
        Me.dtpClosedDateTo.Visible = Me.chkClosedDate.Checked

    End Sub
#End Region


End Class
