' A wizard form for extracting groups: the user picks either all groups, narrowed by optional
' area, charge category, department, genre or billing type filters, or one specific group, and
' then an output option. The constructor fills the filter combos and the activity list, and hides
' the filter checkboxes that the education parameters switch off. The toolbar's Previous and Next
' buttons step through the visible wizard tabs, and Extract builds the command text through
' GetSQL; DoExtract then sends it to Excel, a Word mail merge or the Insight analysis form. A
' Display overload can store a DynamicMenuItem and preselect an output option, and that stored
' item changes which path DoExtract takes.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Partial Public Class frmExtractGroups
    Inherits frmBase
    Implements IExtract

#Region "Properties"

    ''' <summary>
    ''' Set only by the three-argument Display when a non-null item is passed. It stays Nothing
    ''' after the parameterless Display, and DoExtract tests it to choose between the menu-driven
    ''' and the generic merge and analysis paths.
    ''' </summary>
    Private Property DynamicMenuItem As DynamicMenuItem
#End Region

#Region "Base Form Overrides"

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "ExtractGroup"
    End Sub

#End Region

#Region "Methods"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
        ' Previous starts disabled because the wizard opens on its first tab.
        tbManager.Tools("Previous").SharedProps.Enabled = False
        ComboLookup.LookupArea(cbxArea)
        ComboLookup.LookupFunding(cbxChargeCategory)
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupBillingType(cbxBillingType)

        Dim ActivityLookup As List(Of dtoActivityLookup)
        Using objActivity As New Activity(Common.ConnectionKey)
            ActivityLookup = objActivity.ActivityLookup(False)
        End Using
        ' Each activity becomes a list item keyed by its ID converted to text and captioned with
        ' its description.
        For Each Activity As dtoActivityLookup In ActivityLookup
            Dim Node As Infragistics.Win.UltraWinListView.UltraListViewItem = Me.lvAvailableActivities.Items.Add(Activity.ID.ToString, Activity.ActivityDsc)
        Next

        'Groups
        ComboLookup.LookupGroup(cbxGroupSpecific)
        ComboLookup.LookupGenre(cbxGenre)

        ' Only the checkbox is hidden. A hidden box cannot be ticked by the user, so its combo
        ' stays hidden and GetSQL skips that filter unless the box starts ticked.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseArea = False Then
            chkArea.Visible = False
        End If
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseDepartment = False Then
            chkDepartment.Visible = False
        End If
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseFunding = False Then
            chkChargeCategory.Visible = False
        End If
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseGenres = False Then
            chkGenre.Visible = False
        End If
    End Sub

    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick

        Select Case e.Tool.Key

            Case "Quit"
                Me.DialogResult = DialogResult.Cancel
                Me.Close()

            Case "Extract"

                DoExtract()

            Case "Previous"
                ' Moves back one visible tab and re-enables Next. The check below then disables
                ' Previous on the first tab; for example, pressing Previous on index 1 selects
                ' index 0 and disables Previous.
                If tcWizard.SelectedTab.VisibleIndex > 0 Then
                    'set next button enable
                    tbManager.Tools("Next").SharedProps.Enabled = True
                    tcWizard.VisibleTabs(tcWizard.SelectedTab.VisibleIndex - 1).Selected = True
                End If

                If tcWizard.SelectedTab.VisibleIndex = 0 Then
                    'disable previous if index = 0
                    tbManager.Tools("Previous").SharedProps.Enabled = False
                End If

            ' Extract is enabled on any Next press, so it cannot run until the user has left the
            ' first tab at least once.
            Case "Next"

                'Enable Extract and Previous
                tbManager.Tools("Extract").SharedProps.Enabled = True

                'Set Buttons
                If tcWizard.SelectedTab.VisibleIndex < tcWizard.VisibleTabs.Count - 1 Then
                    tbManager.Tools("Previous").SharedProps.Enabled = True
                    tcWizard.VisibleTabs(tcWizard.SelectedTab.VisibleIndex + 1).Selected = True
                End If

                ' The fixed 2 is the last index only while three tabs are visible. For example,
                ' Next from index 1 selects index 2 and disables Next.
                If tcWizard.SelectedTab.VisibleIndex = 2 Then
                    'disable next if index = 2
                    tbManager.Tools("Next").SharedProps.Enabled = False
                End If

        End Select

    End Sub

    Private Sub DoExtract()

        ' The command text is built first because every output branch below uses it.
        Dim SQL As String = GetSQL()

        ' The mapping leaves None when no listed option is checked. The chosen value is only read
        ' in the final analysis branch, when no menu item is stored.
        Dim io As TortenixInsightOptionEnum = TortenixInsightOptionEnum.None
        If rdoWrite.Checked Then
            io = TortenixInsightOptionEnum.Write
        ElseIf rdoEmail.Checked Then
            io = TortenixInsightOptionEnum.Email
        ElseIf rdoSendSMS.Checked Then
            io = TortenixInsightOptionEnum.SMS
        ElseIf rdoProduceLabels.Checked Then
            io = TortenixInsightOptionEnum.Label
        ElseIf rdoReport.Checked Then
            io = TortenixInsightOptionEnum.Report
        ElseIf rdoMailMerge.Checked Then
            io = TortenixInsightOptionEnum.MailMerge
        End If

        ' Excel path: runs the query with a 180-second timeout, and the failure text comes back
        ' through Message. A result with no tables is treated as a failed extract.
        If rdoExcel.Checked = True Then
            Dim objExport As New Export
            AddHandler objExport.Progress, AddressOf Export_Progress

            Dim objSQL As New SqlClient.SqlCommand(SQL)
            objSQL.CommandType = CommandType.Text
            objSQL.CommandTimeout = 180
            Dim objSQLManager As New SQLManager(Common.ConnectionKey)
            Dim Message As String = ""
            Dim objDataSet As DataSet = objSQLManager.ExecuteSelectQuery(objSQL, Message)
            If objDataSet.Tables.Count = 0 Then
                CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & Message, "Extract Groups")
            Else

                Dim tableCount As Integer? = Nothing
                If objDataSet IsNot Nothing Then
                    tableCount = objDataSet.Tables.Count()
                End If

                ' Schema information for the same command is fetched so that FindRTFFields can
                ' format rich-text columns, and OpenInExcel then uses it.
                Dim InfoDs As DataSet = objSQLManager.GetQuerySchemaInfo(objSQL, tableCount, Message)

                'now before we send - find any RTF fields and apply formatting
                objSQLManager.FindRTFFields(objDataSet, InfoDs)

                ' Only the first table is bound to the grid, and the export reads from the grid.
                ' While it runs, its Progress events drive Export_Progress.
                Me.dgSQL.DataSource = objDataSet.Tables(0)


                objExport.OpenInExcel(dgSQL, InfoDs)
            End If
        ElseIf rdoMailMerge.Checked Then

            ' Mail-merge path: runs the same query and RTF formatting as the Excel path, then
            ' passes the current user's name, position and email to the merge as extended
            ' properties.
            Dim objSQL As New SqlClient.SqlCommand(SQL)
            objSQL.CommandType = CommandType.Text
            objSQL.CommandTimeout = 180
            Dim objSQLManager As New SQLManager(Common.ConnectionKey)
            Dim Message As String = ""
            Dim objDataSet As DataSet = objSQLManager.ExecuteSelectQuery(objSQL, Message)
            If objDataSet.Tables.Count = 0 Then
                CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & Message, "Extract Groups")
            Else

                Dim tableCount? As Integer = Nothing
                If objDataSet IsNot Nothing Then
                    tableCount = objDataSet.Tables.Count()
                End If

                Dim InfoDs As DataSet = objSQLManager.GetQuerySchemaInfo(objSQL, tableCount, Message)

                'now before we send - find any RTF fields and apply formatting
                objSQLManager.FindRTFFields(objDataSet, InfoDs)
                'WordMail
                Dim ExtendedProperties As New Dictionary(Of String, Object)
                'Populate Extended properties 
                ExtendedProperties.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
                ExtendedProperties.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                ExtendedProperties.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)


                ' A menu item that names a document is merged straight into that template from the
                ' item's document stream, with no dialog. A menu item with an empty document name
                ' opens the merge form for the item's communication info instead.
                If DynamicMenuItem IsNot Nothing Then
                    If DynamicMenuItem.DocumentName <> "" Then
                        Dim objMailMerge As New ManageWord
                        objMailMerge.DataSource = objDataSet.Tables(0)
                        objMailMerge.TemplateLocation = DynamicMenuItem.DocumentName
                        objMailMerge.BaseTemplateLocation = ""
                        objMailMerge.ComInfo = DynamicMenuItem.CommunicationInfo
                        objMailMerge.ExtendedProperties = ExtendedProperties
                        objMailMerge.MergeLetter(DynamicMenuItem.DocumentStream)
                    Else
                        Dim objWM As New frmWordMailMerge
                        objWM.Display(DynamicMenuItem.CommunicationInfo, objDataSet.Tables(0), ExtendedProperties)
                    End If
                Else
                    ' Without a menu item, the first tblGroup communication info and the "Group"
                    ' document list are given to the merge form, so coms(0) needs at least one
                    ' entry.
                    Dim coms As List(Of CommunicationInfo) = Common.PluginDefinition.GetCommunicationInfo("tblGroup")
                    Dim objWordMail As New frmWordMailMerge
                    Dim objDashCommInfo As New DashboardCommunicationInfo
                    Dim docList As List(Of String) = objDashCommInfo.GetMultipleWordDocumentList("Group")
                    objWordMail.Display(coms(0), objDataSet.Tables(0), docList, "Group", ExtendedProperties)

                End If
            End If
        Else
            ' Every other option hands the raw command text to the analysis form. With a menu
            ' item, it also passes MenuCaption, the item and the user properties. Without one, it
            ' passes the tblGroup communication list and the option chosen above. A False return
            ' shows an error.
            Dim objAnalysis As New Tortenix.Insight.frmAnalysis
            If DynamicMenuItem IsNot Nothing Then
                'Adds Info Properties
                Dim ExtendedProperties As New Dictionary(Of String, Object)
                'Populate Extended properties 
                ExtendedProperties.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
                ExtendedProperties.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                ExtendedProperties.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)
                If objAnalysis.Display(MenuCaption, SQL, DynamicMenuItem, ExtendedProperties) = False Then CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
            Else
                Dim comList As List(Of CommunicationInfo) = Common.PluginDefinition.GetCommunicationInfo("tblGroup")

                If objAnalysis.Display(SQL, comList, io) = False Then CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
            End If
        End If
    End Sub

    Private Sub Export_Progress(ByVal Msg As String, ByVal Value As Integer, ByVal MaxValue As Integer)
        ' The maximum is only reassigned when it changes. DoEvents lets the status bar repaint
        ' during an export on the UI thread, and it also lets other queued UI events run in the
        ' meantime.
        If Not StatusBar.Panels("Progress").ProgressBarInfo.Maximum = MaxValue Then StatusBar.Panels("Progress").ProgressBarInfo.Maximum = MaxValue
        StatusBar.Panels("Message").Text = Msg
        StatusBar.Panels("Progress").ProgressBarInfo.Value = Value
        System.Windows.Forms.Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Shared by both group radio buttons and every filter checkbox. It hides everything, then
    ''' shows the criteria panel and each ticked filter's combo under "all groups", or only the
    ''' specific-group combo. Because visibility is rebuilt from scratch each time, the result does
    ''' not depend on which control raised the event.
    ''' </summary>
    Private Sub rdoGroup_CheckedChanged(sender As Object, e As EventArgs) Handles rdoGroupSpecific.CheckedChanged, rdoGroupsAll.CheckedChanged, chkChargeCategory.CheckedChanged, chkDepartment.CheckedChanged, chkArea.CheckedChanged, chkGenre.CheckedChanged, chkBillingType.CheckedChanged

        cbxGroupSpecific.Visible = False
        cbxArea.Visible = False
        cbxChargeCategory.Visible = False
        cbxDepartment.Visible = False

        cbxChargeCategory.Visible = False
        cbxDepartment.Visible = False
        cbxBillingType.Visible = False

        cbxGenre.Visible = False
        pnlGroupCriteria.Visible = False


        If rdoGroupsAll.Checked = True Then
            pnlGroupCriteria.Visible = True
            If chkArea.Checked = True Then
                cbxArea.Visible = True
            End If
            If chkChargeCategory.Checked = True Then
                cbxChargeCategory.Visible = True
            End If
            If chkDepartment.Checked = True Then
                cbxDepartment.Visible = True
            End If
            If chkGenre.Checked = True Then
                cbxGenre.Visible = True
            End If
            If chkBillingType.Checked = True Then
                cbxBillingType.Visible = True
            End If
        ElseIf rdoGroupSpecific.Checked = True Then
            cbxGroupSpecific.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Builds only the parameter object. The SQL text itself comes from Group.GetGroupExtract.
    ''' A filter is set only under "all groups" when its checkbox is ticked, and it takes the
    ''' combo's Value as is, which is Nothing if nothing was picked.
    ''' </summary>
    Private Function GetSQL() As String
        Dim objParam As New dtoExtractGroupParameters
        objParam.IncludeNotes = chkIncludeNotes.Checked
        objParam.IncludeUserFields = chkIncludeUserFields.Checked

        If rdoGroupsAll.Checked AndAlso chkArea.Checked Then
            objParam.Area = cbxArea.Value
        End If

        If rdoGroupsAll.Checked AndAlso chkBillingType.Checked Then
            objParam.BillingType = cbxBillingType.Value
        End If

        If rdoGroupsAll.Checked AndAlso chkChargeCategory.Checked Then
            objParam.ChargeCategory = cbxChargeCategory.Value
        End If

        If rdoGroupsAll.Checked AndAlso chkDepartment.Checked Then
            objParam.Department = cbxDepartment.Value
        End If

        If rdoGroupsAll.Checked AndAlso chkGenre.Checked Then
            objParam.Genre = cbxGenre.Value
        End If

        ' Set independently of the filter block above. The filters require rdoGroupsAll, while
        ' this value comes from the specific-group radio.
        If rdoGroupSpecific.Checked Then
            objParam.SpecificGroup = cbxGroupSpecific.Value
        End If

        Dim objResult As dtoExtactResult

        Using objGroup As New Group(Common.ConnectionKey)
            objResult = objGroup.GetGroupExtract(objParam)
        End Using

        ' Only the command text of the result is used. Nothing else in the result is read here.
        Return objResult.CommandText

    End Function

#End Region

#Region "IExtract Methods"
    ''' <summary>
    ''' Shows the form with no menu item, so DoExtract takes the generic merge and analysis paths.
    ''' </summary>
    Public Overloads Sub Display() Implements IExtract.Display
        Me.Show()
    End Sub

    Public Overloads Sub Display(ByVal DynamicMenuItem As DynamicMenuItem, ByVal MenuCaption As String) Implements IExtract.Display
        ' Delegates with an empty Options string.
        Display(DynamicMenuItem, MenuCaption, "")
    End Sub

    ''' <summary>
    ''' A Nothing item just shows the form with its current settings. Otherwise the item and caption
    ''' are stored for DoExtract and the output radio is preselected: write-to selects Write,
    ''' produce labels selects Labels, member email selects Email, member SMS selects SMS, and
    ''' produce reports selects the mail-merge option rather than Report. Other menu types leave the
    ''' radio unchanged.
    ''' </summary>
    Public Overloads Sub Display(ByVal DynamicMenuItem As DynamicMenuItem, ByVal MenuCaption As String, ByVal Options As String) Implements IExtract.Display
        If DynamicMenuItem IsNot Nothing Then
            Me.DynamicMenuItem = DynamicMenuItem
            Me.MenuCaption = MenuCaption
            Select Case DynamicMenuItem.DynamicMenuType
                Case DynamicMenuItem.DynamicMenuTypeEnum.memberWriteTo, DynamicMenuItem.DynamicMenuTypeEnum.groupWriteTo
                    Me.rdoWrite.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.memberProduceLabels, DynamicMenuItem.DynamicMenuTypeEnum.groupProduceLabels
                    Me.rdoProduceLabels.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.memberEmail
                    Me.rdoEmail.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.memberSMS
                    Me.rdoSendSMS.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.memberProduceReports, DynamicMenuItem.DynamicMenuTypeEnum.groupProduceReports
                    Me.rdoMailMerge.Checked = True
            End Select
        End If
        Me.Show()
    End Sub


#End Region


End Class
