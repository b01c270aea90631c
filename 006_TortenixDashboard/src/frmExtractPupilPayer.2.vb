' Builds a payer extraction query from the choices on a wizard form and sends the result to Excel,
' to a Word mail merge or to an analysis form. Toolbar clicks move between the wizard tabs or
' start the extract. DoExtract calls GetSQL, which copies the option controls into a parameter
' object and asks Debtor for the command text, then branches on the output radio buttons. The
' Display overloads show the form; the ones taking a menu item first store it and a caption, and
' DoExtract later uses these to choose its mail merge and analysis paths.
Imports Tortenix.Insight
Imports Tortenix.CoreV4

Partial Public Class frmExtractPupilPayer
    Inherits Tortenix.CoreV4.frmBase
    Implements IExtract

    ''' <summary>
    ''' Set only by the Display overloads that take a non-Nothing item; stays Nothing after the
    ''' parameterless Display, which sends DoExtract down its plugin communication info paths.
    ''' </summary>
    Private Property DynamicMenuItem As CoreV4.DynamicMenuItem

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "ExtractPayer"
    End Sub

    Public Sub New()
        InitializeComponent()
        tbManager.Ribbon.ApplicationMenuButtonImage = Tortenix.CoreV4.StyleManager.LogoMenu()
        ' The wizard opens on its first tab, so there is nothing to go back to; ToolClick enables
        ' Previous again after a forward move.
        tbManager.Tools("Previous").SharedProps.Enabled = False
    End Sub

    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key.ToString
            Case "Extract" : Me.DoExtract()
            Case "Quit" : Me.DialogResult = Windows.Forms.DialogResult.Cancel : Me.Close()
            Case "Previous"
                ' Moves back one visible tab and re-enables Next; Previous is then disabled once
                ' the first tab (index 0) is reached.
                If tcWizard.SelectedTab.VisibleIndex > 0 Then
                    tcWizard.VisibleTabs(tcWizard.SelectedTab.VisibleIndex - 1).Selected = True
                    Me.tbManager.Tools("Next").SharedProps.Enabled = True
                End If
                If tcWizard.SelectedTab.VisibleIndex = 0 Then Me.tbManager.Tools("Previous").SharedProps.Enabled = False
            Case "Next"
                ' Any Next click enables Extract, even when no further tab follows.
                Me.tbManager.Tools("Extract").SharedProps.Enabled = True
                If tcWizard.SelectedTab.VisibleIndex < tcWizard.VisibleTabs.Count - 1 Then
                    tcWizard.VisibleTabs(tcWizard.SelectedTab.VisibleIndex + 1).Selected = True
                    Me.tbManager.Tools("Previous").SharedProps.Enabled = True
                End If
                ' The fixed index 3 treats the fourth visible tab as the last step, independently
                ' of the Count - 1 bound used just above.
                If tcWizard.SelectedTab.VisibleIndex = 3 Then Me.tbManager.Tools("Next").SharedProps.Enabled = False
        End Select
    End Sub

    Private Sub DoExtract()
        Dim strSQL As String = GetSQL()
        ' Read only by the frmAnalysis call made without a menu item; if no output radio is
        ' checked it keeps the enum's zero value.
        Dim IOO As TortenixInsightOptionEnum
        If rdoWrite.Checked Then
            IOO = TortenixInsightOptionEnum.JustRecords
        ElseIf rdoEmail.Checked Then
            IOO = TortenixInsightOptionEnum.OutputEMailLabels
        ElseIf rdoSendSMS.Checked Then
            IOO = TortenixInsightOptionEnum.OutputSMS
        ElseIf rdoProduceLabels.Checked Then
            IOO = TortenixInsightOptionEnum.OutputPostalLabels
        ElseIf rdoReport.Checked Then
            IOO = TortenixInsightOptionEnum.OutputReport
        ElseIf rdoMailMerge.Checked Then
            IOO = TortenixInsightOptionEnum.OutputMailMerge
        End If

        ' Excel runs the query here, attaches schema information, binds the first table to dgSQL
        ' and exports from that grid, reporting progress through Export_Progress.
        If rdoExcel.Checked Then
            Dim xls As New Export
            AddHandler xls.Progress, AddressOf Export_Progress

            Dim oSQL As New Data.SqlClient.SqlCommand(strSQL)
            oSQL.CommandType = CommandType.Text
            ' The timeout is 180 seconds, so long extracts are not cut off at the SqlCommand
            ' default.
            oSQL.CommandTimeout = 180
            Dim pData As SQLManager = New SQLManager(Common.ConnectionKey)
            Dim strError As String = ""
            Dim ds As DataSet = pData.ExecuteSelectQuery(oSQL, strError)
            ' Failure is detected by an empty table set, and strError carries the message from
            ' ExecuteSelectQuery.
            If ds.Tables.Count = 0 Then
                CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & strError, "Extract Payers")
            Else
                ' Holds the number of returned tables, which is passed to GetQuerySchemaInfo.
                Dim DataLen As Integer? = New Integer?()
                If Not ds Is Nothing Then DataLen = New Integer?(ds.Tables.Count)
                Dim dsSchemaDataset As DataSet = pData.GetQuerySchemaInfo(oSQL, DataLen, strError)

                ' Runs before binding so that the grid, and so the Excel export, sees its effect
                ' on ds.
                pData.FindRTFFields(ds, dsSchemaDataset)

                dgSQL.DataSource = ds.Tables(0)
                xls.OpenInExcel(dgSQL, dsSchemaDataset)
            End If
        ElseIf rdoMailMerge.Checked Then
            Dim oSQL As New Data.SqlClient.SqlCommand(strSQL)
            oSQL.CommandType = CommandType.Text
            oSQL.CommandTimeout = 180
            Dim pData As SQLManager = New SQLManager(Common.ConnectionKey)
            Dim strError As String = ""
            Dim ds As DataSet = pData.ExecuteSelectQuery(oSQL, strError)
            If ds.Tables.Count = 0 Then
                CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & strError, "Extract Payers")
            Else
                Dim DataLen As Integer? = New Integer?()
                If Not ds Is Nothing Then DataLen = New Integer?(ds.Tables.Count)
                Dim dsSchemaDataset As DataSet = pData.GetQuerySchemaInfo(oSQL, DataLen, strError)

                pData.FindRTFFields(ds, dsSchemaDataset)

                ' The current user's full name, position and email go to the merge as extra
                ' document properties.
                Dim DicDocumentProperty As New Dictionary(Of String, Object)
                DicDocumentProperty.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
                DicDocumentProperty.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                DicDocumentProperty.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)

                ' A menu item with a document name merges straight into that template from its
                ' DocumentStream; one without a name opens the merge form using its communication
                ' info.
                If Not DynamicMenuItem Is Nothing Then
                    If DynamicMenuItem.DocumentName <> "" Then
                        Dim mword As New ManageWord
                        mword.DataSource = ds.Tables(0)
                        mword.TemplateLocation = DynamicMenuItem.DocumentName
                        mword.BaseTemplateLocation = ""
                        mword.ComInfo = DynamicMenuItem.CommunicationInfo
                        mword.ExtendedProperties = DicDocumentProperty
                        mword.MergeLetter(DynamicMenuItem.DocumentStream)
                    Else
                        Dim MWF As New CoreV4.frmWordMailMerge
                        MWF.Display(DynamicMenuItem.CommunicationInfo, ds.Tables(0), DicDocumentProperty)
                    End If
                Else
                    ' Without a menu item the first communication info defined for the pupil payer
                    ' table is used, together with the documents listed under
                    ' "PupilPayerIndividual"; an empty ci list makes ci(0) throw.
                    Dim ci As List(Of CommunicationInfo) = CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblPupilpayer")
                    Dim MWF As New CoreV4.frmWordMailMerge
                    Dim DashboardCommunicationInfo As New DashboardCommunicationInfo

                    Dim lstMultiDocName As List(Of String) = DashboardCommunicationInfo.GetMultipleWordDocumentList("PupilPayerIndividual")

                    MWF.Display(ci(0), ds.Tables(0), lstMultiDocName, "PuplPayer", DicDocumentProperty)

                End If
            End If
        Else
            ' Every other output (write, email, SMS, labels, report) goes through frmAnalysis; a
            ' False return from Display is shown as an error.
            Dim frm As New frmAnalysis

            If Not DynamicMenuItem Is Nothing Then
                Dim dicDocumentProperty As New Dictionary(Of String, Object)
                dicDocumentProperty.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
                dicDocumentProperty.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                dicDocumentProperty.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)

                If Not frm.Display(MenuCaption, strSQL, DynamicMenuItem, dicDocumentProperty) Then
                    CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                End If
            Else
                Dim ci As List(Of CommunicationInfo) = CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblpupilpayer")
                ' IOO is passed here so the analysis form knows which output the radio buttons
                ' selected.
                If Not frm.Display(strSQL, ci(0), IOO) Then
                    CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The maximum is reassigned only when it changes; DoEvents lets the status bar repaint while
    ''' the export runs on the UI thread.
    ''' </summary>
    Private Sub Export_Progress(ByVal Msg As String, ByVal Value As Integer, ByVal MaxValue As Integer)
        If StatusBar.Panels("Progress").ProgressBarInfo.Maximum <> MaxValue Then StatusBar.Panels("Progress").ProgressBarInfo.Maximum = MaxValue
        StatusBar.Panels("Message").Text = Msg
        StatusBar.Panels("Progress").ProgressBarInfo.Value = Value
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Debtor types S, P and O pass straight through, and any other value, including the empty
    ''' Options passed by the two-argument Display, becomes "A". PayByDD is set only for "P" and
    ''' only when the direct debit option is Y or N. The transaction choice is B, or T with the date
    ''' from dtpTransaction, and anything else becomes D.
    ''' </summary>
    Private Function GetSQL() As String
        Dim params As New DataObject.dtoExtractPayerParameters
        params.IncludeNotes = chkIncludeNotes.Checked
        params.IncludeUserFields = chkIncludeUserFields.Checked
        Select Case optDebtorType.Value

            Case "S"
                params.DebtorType = "S"

            Case "P"
                params.DebtorType = "P"
                If optDirectDebit.Value = "Y" Then
                    params.PayByDD = True
                ElseIf optDirectDebit.Value = "N" Then
                    params.PayByDD = False
                End If

            Case "O"
                params.DebtorType = "O"

            Case Else
                params.DebtorType = "A"

        End Select

        If optDebtorTrans.Value = "B" Then
            params.DebtorSelect = "B"
        ElseIf optDebtorTrans.Value = "T" Then
            params.DebtorSelect = "T"
            params.DebtorTransince = dtpTransaction.Value
        Else
            params.DebtorSelect = "D"
        End If

        Dim dtoXL As DataObject.dtoExtactResult
        ' The Debtor is disposed once the extract is built, and only its CommandText is returned.
        Using d As New Debtor(Common.ConnectionKey)
            dtoXL = d.GetDebtorExtract(params)
        End Using
        Return dtoXL.CommandText
    End Function

    ''' <summary>
    ''' The date picker is shown only for "T", the only case in which GetSQL reads dtpTransaction.
    ''' </summary>
    Private Sub optDebtorTrans_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDebtorTrans.ValueChanged
        If optDebtorTrans.Value = "T" Then
            dtpTransaction.Visible = True
        Else
            dtpTransaction.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The direct debit group is shown only for "P", the only case in which GetSQL reads
    ''' optDirectDebit.
    ''' </summary>
    Private Sub optDebtorType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDebtorType.ValueChanged
        If optDebtorType.Value = "P" Then 'Pupil Payers
            gbxPupilPayers.Visible = True
        Else
            gbxPupilPayers.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Opens without a menu item, so DoExtract falls back to the plugin's communication info.
    ''' </summary>
    Public Overloads Sub Display() Implements IExtract.Display
        MyBase.Show()

    End Sub

    Public Overloads Sub Display(ByVal DynamicMenuItem As CoreV4.DynamicMenuItem, ByVal MenuCaption As String) Implements IExtract.Display
        ' Passes an empty Options value, which GetSQL treats as debtor type "A".
        Display(DynamicMenuItem, MenuCaption, "")
    End Sub


    ''' <summary>
    ''' The menu type preselects the output radio button, and types not listed leave the radios as
    ''' they were. A Nothing item stores nothing, but optDebtorType is set either way, and its
    ''' ValueChanged handler then sets the visibility of the direct debit group.
    ''' </summary>
    Public Overloads Sub Display(ByVal DynamicMenuItem As CoreV4.DynamicMenuItem, ByVal MenuCaption As String, ByVal Options As String) Implements IExtract.Display
        If Not DynamicMenuItem Is Nothing Then
            Me.DynamicMenuItem = DynamicMenuItem
            Me.MenuCaption = MenuCaption

            Select Case DynamicMenuItem.DynamicMenuType
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.JustRecords, CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.JustRecordsWeb
                    rdoWrite.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.OutputPostalLabels, CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.OutputPostalLabelsWeb
                    rdoProduceLabels.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.OutputEMailLabels
                    rdoEmail.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.OutputSMS
                    rdoSendSMS.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.OutputMailMerge, CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.OutputMailMergeWeb
                    rdoMailMerge.Checked = True
            End Select
        End If
        optDebtorType.Value = Options
        MyBase.Show()

    End Sub
End Class
