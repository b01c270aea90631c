' Builds a governor extract query from the form's filter controls, runs it, and sends the result
' to one of several outputs: an Excel export, a Word mail merge, or the Insight analysis window
' for letters, email, SMS, labels and reports. A caller opens the form through one of the Display
' overloads, which can preselect an output option and store a dynamic menu item with its caption.
' The toolbar's Extract button then calls DoExtract, which gets its command text from GetSQL;
' GetSQL fills a parameter object from the controls and passes it to Governor1. The stored menu
' item decides whether the merge and Insight paths use its own document or the default governor
' communication info.
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports Tortenix.CoreV4

Public Class frmExtractGovernor
    Implements Tortenix.CoreV4.IExtract

    ''' <summary>
    ''' Supplies the fixed key string that identifies this form's function to the inherited
    ''' m_FunctionKey field.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ExtractGovernor"
    End Sub
    ''' <summary>
    ''' Only the three-argument Display overload sets this; while it is Nothing, DoExtract falls
    ''' back to the default tblgovernor communication info.
    ''' </summary>
    Private Property DynamicMenuItem As CoreV4.DynamicMenuItem
    Private MenuCaption As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
        ' The wizard opens on its first tab, so there is no earlier page to step back to.
        tbManager.Tools("Previous").SharedProps.Enabled = False

        ComboLookup.LookupSchool(cbxSchool)
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick

        Select Case e.Tool.Key
            Case "Extract"
                DoExtract()
            Case "Quit"
                DialogResult = DialogResult.Cancel
                Me.Close()
            Case "Previous"
                ' Previous moves one visible tab back and re-enables Next; if that lands on index
                ' 0, the following check disables Previous.
                If tcWizard.SelectedTab.VisibleIndex > 0 Then
                    tcWizard.VisibleTabs(tcWizard.SelectedTab.VisibleIndex - 1).Selected = True
                    tbManager.Tools("Next").SharedProps.Enabled = True
                End If
                If tcWizard.SelectedTab.VisibleIndex = 0 Then
                    tbManager.Tools("Previous").SharedProps.Enabled = False
                End If
            Case "Next"
                ' Any Next click enables Extract, so an extract only becomes possible after the
                ' user has moved past the first page.
                tbManager.Tools("Extract").SharedProps.Enabled = True

                If tcWizard.SelectedTab.VisibleIndex < tcWizard.VisibleTabs.Count - 1 Then
                    tcWizard.VisibleTabs(tcWizard.SelectedTab.VisibleIndex + 1).Selected = True
                    tbManager.Tools("Previous").SharedProps.Enabled = True
                End If
                ' Index 2 is taken as the final page, so Next is disabled on the third visible
                ' tab; this check depends on how many tabs the wizard has.
                If tcWizard.SelectedTab.VisibleIndex = 2 Then
                    tbManager.Tools("Next").SharedProps.Enabled = False
                End If


        End Select

    End Sub

#End Region

#Region "Methods"

    Private Sub DoExtract()
        Dim strSql As String = GetSQL()
        ' If no output radio is checked, this keeps the enum's default value; it is read only on
        ' the Insight path when no menu item is set.
        Dim provisiontype As TortenixInsightOptionEnum = Nothing

        If rdoWrite.Checked Then
            provisiontype = TortenixInsightOptionEnum.LetterMerge
        ElseIf rdoEmail.Checked Then
            provisiontype = TortenixInsightOptionEnum.EmailMerge
        ElseIf rdoSendSMS.Checked Then
            provisiontype = TortenixInsightOptionEnum.SmsMerge
        ElseIf rdoProduceLabels.Checked Then
            provisiontype = TortenixInsightOptionEnum.LabelMerge
        ElseIf rdoReport.Checked Then
            provisiontype = TortenixInsightOptionEnum.ReportInsight
        ElseIf rdoMailMerge.Checked Then
            provisiontype = TortenixInsightOptionEnum.MailMerge
        End If
        ' Excel and mail merge run the query here, while every other output option hands the SQL
        ' text to the Insight form.
        If rdoExcel.Checked Then

            Dim export As New Tortenix.CoreV4.Export
            AddHandler export.Progress, AddressOf Export_Progress

            Dim objCommand As New SqlCommand(strSql)
            objCommand.CommandType = CommandType.Text
            ' The command timeout is 180 seconds, which gives long extracts time to finish.
            objCommand.CommandTimeout = 180
            Dim sql As New CoreV4.SQLManager(Common.ConnectionKey)
            Dim strError As String = ""
            Dim ExtractDS As DataSet = sql.ExecuteSelectQuery(objCommand, strError)
            ' A result with no tables counts as failure, and strError holds the message from
            ' ExtractSelectQuery.
            If ExtractDS.Tables.Count = 0 Then
                CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & strError, "Extract Governors")
                Return
            End If
            ' The number of returned tables is passed on so that the schema query covers the same
            ' result sets as the data.
            Dim tables As Nullable(Of Integer) = Nothing
            If Not ExtractDS Is Nothing Then tables = ExtractDS.Tables.Count
            Dim schemaDS As DataSet = sql.GetQuerySchemaInfo(objCommand, tables, strError)
            sql.FindRTFFields(ExtractDS, schemaDS)
            ' The data is bound to the grid first because OpenInExcel exports from the grid, using
            ' schemaDS for column details.
            dgSQL.DataSource = ExtractDS.Tables(0)
            export.OpenInExcel(dgSQL, schemaDS)

        ElseIf rdoMailMerge.Checked Then
            Dim objCommand As New SqlCommand(strSql)
            objCommand.CommandType = CommandType.Text
            objCommand.CommandTimeout = 180
            Dim sql As New CoreV4.SQLManager(Common.ConnectionKey)
            Dim strError As String = ""
            Dim ExtractDS As DataSet = sql.ExecuteSelectQuery(objCommand, strError)
            If ExtractDS.Tables.Count = 0 Then
                CoreFunctions.ShowMessage("Extract Failed to Complete with message - " & strError, "Extract Governors")
                Return
            End If
            Dim tables As Nullable(Of Integer) = Nothing
            If Not ExtractDS Is Nothing Then tables = ExtractDS.Tables.Count
            Dim schemaDS As DataSet = sql.GetQuerySchemaInfo(objCommand, tables, strError)
            sql.FindRTFFields(ExtractDS, schemaDS)

            ' The current user's name, job title and email go into the merge as extra fields,
            ' separate from the extracted rows.
            Dim mergeFields As New Dictionary(Of String, Object)
            mergeFields.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
            mergeFields.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
            mergeFields.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)

            ' Without a menu item, the merge uses the first tblgovernor communication info and the
            ' governor document list; the list must hold at least one entry, or defaultlist(0)
            ' throws.
            If DynamicMenuItem Is Nothing Then

                Dim defaultlist As List(Of CommunicationInfo) = Common.PluginDefinition.GetCommunicationInfo("tblgovernor")
                Dim mailmerge As New CoreV4.frmWordMailMerge
                Dim data As New DashboardCommunicationInfo
                Dim wordList As List(Of String) = data.GetMultipleWordDocumentList("Governor")
                mailmerge.Display(defaultlist(0), ExtractDS.Tables(0), wordList, "Governor", mergeFields)
            Else
                ' When the menu item names a document, the letter is merged straight from its
                ' document stream without a dialog; an empty name opens the mail merge dialog
                ' instead.
                If DynamicMenuItem.DocumentName <> "" Then


                    Dim wmm As New ManageWord
                    wmm.DataSource = ExtractDS.Tables(0)
                    wmm.TemplateLocation = DynamicMenuItem.DocumentName
                    wmm.BaseTemplateLocation = ""

                    wmm.ComInfo = DynamicMenuItem.CommunicationInfo

                    wmm.ExtendedProperties = mergeFields
                    wmm.MergeLetter(DynamicMenuItem.DocumentStream)
                Else
                    Dim mail As New CoreV4.frmWordMailMerge
                    mail.Display(DynamicMenuItem.CommunicationInfo, ExtractDS.Tables(0), mergeFields)
                End If

            End If

        Else
            ' Insight runs the SQL itself, so this path never executes the query or checks for
            ' failure here.
            Dim Data As New Tortenix.Insight.frmAnalysis

            If Not DynamicMenuItem Is Nothing Then

                Dim UserProperties As New Dictionary(Of String, Object)
                UserProperties.Add("UserName", Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName)
                UserProperties.Add("JobTitle", Common.CurrenttblUser.tblContact.Position)
                UserProperties.Add("UserEmailAddress", Common.CurrenttblUser.tblContact.Email)

                ' With a menu item, its caption and the user properties are passed along; a False
                ' return is reported as an error.
                If Not Data.Display(MenuCaption, strSql, DynamicMenuItem, UserProperties) Then
                    CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                End If
            Else
                Dim defaultlist As List(Of CommunicationInfo) = Common.PluginDefinition.GetCommunicationInfo("tblgovernor")

                ' Without a menu item, the output type comes from the checked radio button through
                ' provisiontype.
                If Not Data.Display(strSql, defaultlist(0), provisiontype) Then
                    CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Receives progress from the Excel export and writes it to the status bar.
    ''' </summary>
    Private Sub Export_Progress(ByVal Msg As String, ByVal Value As Integer, ByVal MaxValue As Integer)
        ' The maximum is written only when it changes, and then the current value and message are
        ' updated.
        If Not StatusBar.Panels("Progress").ProgressBarInfo.Maximum = MaxValue Then
            StatusBar.Panels("Progress").ProgressBarInfo.Maximum = MaxValue
        End If
        StatusBar.Panels("Message").Text = Msg
        StatusBar.Panels("Progress").ProgressBarInfo.Value = Value
        ' DoEvents lets the status bar repaint while the export keeps the UI thread busy.
        Application.DoEvents()
    End Sub

    Private Function GetSQL() As String


        ' Each filter control maps onto one field of the parameter object, and the dates come from
        ' the date-range control.
        Dim param As New dtoExtractGovernorParameters
        param.IncludeNotes = chkIncludeNotes.Checked
        param.IncludeUserFields = chkIncludeUserFields.Checked
        param.FromDate = TortenixDateRange1.FromDate()
        param.ToDate = TortenixDateRange1.ToDate()


        If chkSchool.Checked Then
            param.SchoolID = cbxSchool.Value
        Else
            ' Clearing the checkbox removes the school filter, even if the combo still holds a
            ' value.
            param.SchoolID = Nothing
        End If

        param.DocumentOpt = optDocument.Value
        param.RecordType = optRecord.Value
        param.StarterLeaver = optStarterLeaver.Value

        Dim extract As dtoExtactResult
        ' Governor1 is disposed once the extract is built, and only its command text is used.
        Using impl As New Governor1(Common.ConnectionKey)
            extract = impl.GetGovernorExtract(param)
        End Using

        Return extract.CommandText

    End Function

    Public Overloads Sub Display() Implements IExtract.Display


        ' Each entry point switches the date range to specific-date mode before the form is shown.
        Me.TortenixDateRange1.rdoSpecificDate.Checked = True

        Me.Show()

    End Sub

    Public Overloads Sub DisplayFromSchool(ByVal SchoolID As Guid)

        ' Checking the box runs chkSchool_CheckedChanged, which makes the preset school combo
        ' visible.
        chkSchool.Checked = True
        cbxSchool.Value = SchoolID
        Me.TortenixDateRange1.rdoSpecificDate.Checked = True

        Me.Show()

    End Sub

    Public Overloads Sub Display(DynamicMenuItem As CoreV4.DynamicMenuItem, MenuCaption As String) Implements IExtract.Display
        ' Forwards to the three-argument overload with an empty options string.
        Me.Display(DynamicMenuItem, MenuCaption, "")
    End Sub

    Public Overloads Sub Display(DynamicMenuItem As CoreV4.DynamicMenuItem, MenuCaption As String, Options As String) Implements IExtract.Display
        If Not DynamicMenuItem Is Nothing Then


            Me.DynamicMenuItem = DynamicMenuItem
            Me.MenuCaption = MenuCaption

            ' Each menu type sets the matching output radio button; types not listed here keep the
            ' form's current selection.
            Select Case DynamicMenuItem.DynamicMenuType

                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.Letter, CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.SingleLetter
                    rdoWrite.Checked = True

                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.Label, CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.SingleLabel
                    rdoProduceLabels.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.Email
                    rdoEmail.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.SMS
                    rdoSendSMS.Checked = True
                Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.WordMailMerge, CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.LetterHead
                    rdoMailMerge.Checked = True
            End Select
        End If
        Me.TortenixDateRange1.rdoSpecificDate.Checked = True

        Me.Show()
    End Sub

#End Region

    Private Sub chkSchool_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged

        ' The school combo is shown only while the school filter is active.
        Me.cbxSchool.Visible = chkSchool.Checked

    End Sub

    ''' <summary>
    ''' Runs when either option changes; record type "G" hides the starter/leaver group and forces
    ''' its value to "N".
    ''' </summary>
    Private Sub optRecord_ValueChanged(sender As Object, e As EventArgs) Handles optRecord.ValueChanged, optStarterLeaver.ValueChanged

        If optRecord.Value = "G" Then
            Me.gbxStarterLeaver.Visible = False
            optStarterLeaver.Value = "N"
        Else
            Me.gbxStarterLeaver.Visible = True
        End If

        ' "N", "L" and "S" reword the date-range captions for governors in office, leaving office
        ' and beginning office; any other value leaves the captions unchanged.
        Select Case optStarterLeaver.Value
            Case "N"
                TortenixDateRange1.CalendarDateRangeDescription = "Select Governors in office during a Specified Period"
                TortenixDateRange1.DateRangeDescription = "Select Governors in office during a Specified Date Range"
                TortenixDateRange1.SpecificDateDescription = "Select Governors in office on a Specific Date"
            Case "L"
                TortenixDateRange1.CalendarDateRangeDescription = "Select Governors leaving office during a specified Period"
                TortenixDateRange1.DateRangeDescription = "Select Governors leaving office during a specified Date Range"
                TortenixDateRange1.SpecificDateDescription = "Select Governors leaving office on a Specific Date"
            Case "S"
                TortenixDateRange1.CalendarDateRangeDescription = "Select Governors beginning office during a specified Period"
                TortenixDateRange1.DateRangeDescription = "Select Governors beginning office during a specified Date Range"
                TortenixDateRange1.SpecificDateDescription = "Select Governors beginning office on a Specific Date"
        End Select
    End Sub
End Class
