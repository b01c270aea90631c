' Runs one of several database maintenance jobs chosen from an option set: clearing SLA agreed
' dates, recalculating schedule and teacher durations from pupil durations, stamping invoices and
' credits with ledger codes, updating school contact information from a spreadsheet, and moving
' data from one school to another. The option set's value decides both which inputs the
' ValueChanged handler shows and which branch StartProcess runs. Most jobs run on the UI thread
' through Control.Invoke and end with a completion message. The spreadsheet job instead validates
' and imports in the background through delegate BeginInvoke, and its results come back through
' ReportProcessResult, which starts the import after a clean validation.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Partial Public Class frmDatabaseUtility
    ''' <summary>
    ''' StartProcess and the ValueChanged handler both compare UltraOptionSet1.Value with these
    ''' numbers, so each option item's value must equal one of them. Any other value falls into the
    ''' Case Else branches.
    ''' </summary>
    Private Enum UtilityOption As Integer
        ClearSLA = 0
        UpdateScheduleAndTeacherDurations = 1
        UpdateInvoicesWithLedgerCodes = 2
        UpdateSchoolInformation = 3
        TransferSchools = 4
    End Enum

    ''' <summary>
    ''' Created again for each spreadsheet validation and each duration update, so status text goes
    ''' to setStatusText and results go to ReportProcessResult.
    ''' </summary>
    Private m_ProcessReporter As CoreV4.ProcessProgessReporter
    Private m_ProcessProgressReproterMinor As CoreV4.ProcessProgessReporter
    ''' <summary>
    ''' Set by ValidateSpreadsheetUpdateSchoolInfo and later read by ReportProcessResult and
    ''' ImportSpreadsheetUpdateSchoolInfo, so validation has to run before import.
    ''' </summary>
    Private DataImport As DataImport
    ''' <summary>
    ''' Makes sure the two school combos are filled only once, the first time Transfer Schools is
    ''' selected.
    ''' </summary>
    Private TransferSchoolsLoaded As Boolean = False
    ''' <summary>
    ''' TransferSchools writes this and StartProcess reads it after Invoke returns. While it is
    ''' empty, the default "Process Complete" text is shown.
    ''' </summary>
    Private TransferSchoolsResultMsg As String = ""

#Region "Initialise"
    ''' <summary>
    ''' This key is put into each UpdateContext and passed to the spreadsheet import.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "DatabaseUtility"
    End Sub

    Public Sub New()
        InitializeComponent()
        TortenixProvisionType1.Display()
        ' Every option-specific input starts hidden, and the ValueChanged handler shows only those
        ' the chosen option needs.
        TortenixProvisionType1.Visible = False
        dtpFromDateSchedule.Visible = False
        lblFromDateSchedule.Visible = False
        dtpFromDateInvoice.Visible = False
        lblFromDateInvoice.Visible = False
        lblImportFile.Visible = False
        txtImportFile.Visible = False
        btnBrowse.Visible = False

        ' Relabels item index 2. When UseActivityRateLedgerCode is set, it reads "Update Invoices
        ' with Activity Rate Ledger Codes"; otherwise it reads "Update Invoices with Activity
        ' Ledger Codes".
        With UltraOptionSet1.ValueList.ValueListItems(2)
            Dim useRateString As String = String.Empty
            If ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseActivityRateLedgerCode Then
                useRateString = "Rate "
            End If
            .DisplayText = String.Format("Update Invoices with Activity {0}Ledger Codes", useRateString)
        End With
    End Sub

    ''' <summary>
    ''' Returns True on every path, including the unknown-option error.
    ''' </summary>
    Public Overrides Function StartProcess() As Boolean
        Dim resultMsg As String = "Process Complete"
        Dim functionName As String = String.Empty

        Cursor = Cursors.WaitCursor
        ' A new context is made for each run, stamped with the current user and function key, and
        ' handed to whichever job runs.
        Me.UpdateContext = New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
        Select Case UltraOptionSet1.Value
            Case UtilityOption.ClearSLA
                functionName = "Clear SLA Agreed Date"
                Using school As New Tortenix.Dashboard.School(Common.ConnectionKey)
                    ' Form Invoke runs the delegate on the UI thread and waits for it, so the
                    ' Using block disposes the School only after the job has finished.
                    Invoke(New dClearSLAAgreed(AddressOf school.ClearSLAAgreed), UpdateContext)
                End Using
            Case UtilityOption.UpdateScheduleAndTeacherDurations
                functionName = "Update Schedule and Teacher Durations based on Pupil Durations"
                UpdateScheduleAndTeacherDurationsBasedOnPupilDurations(UpdateContext)
            Case UtilityOption.UpdateInvoicesWithLedgerCodes
                functionName = "Update Invoices with Ledger Codes"
                Using m_DLInvoice As New DLInvoice(Common.ConnectionKey)
                    Invoke(New dUpdateInvoicesAndCreditsWithLedgerCodes(AddressOf m_DLInvoice.UpdateInvoicesAndCreditsWithLedgerCodes), _
                           UpdateContext, dtpFromDateInvoice.Value)
                End Using
            ' functionName stays empty here, so StartProcess shows no completion message; the
            ' background flow reports through ReportProcessResult.
            Case UtilityOption.UpdateSchoolInformation
                ValidateSpreadsheetUpdateSchoolInfo()
            Case UtilityOption.TransferSchools
                functionName = "Transfer School"
                ' Runs synchronously, and the combo values are converted to Guid for the delegate
                ' parameters.
                Invoke(New dTransferSchools(AddressOf TransferSchools), UpdateContext, cbxFromSchool.Value, cbxToSchool.Value)
                If Not String.IsNullOrEmpty(TransferSchoolsResultMsg) Then
                    resultMsg = TransferSchoolsResultMsg
                End If
            Case Else
                Debugger.Break()
                MessageBox.Show(String.Format("Unknown UtilityOption '{0}'", UltraOptionSet1.Value), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        Cursor = Cursors.Default
        ' Only branches that set functionName end with a message, so the spreadsheet and
        ' unknown-option paths show none here.
        If Not String.IsNullOrEmpty(functionName) Then
            CoreFunctions.ShowMessage(resultMsg, functionName)
        End If
        Return True
    End Function
#End Region

    Private Sub frmDatabaseUtility_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Collects the flags first and then applies them all, so choosing one option also hides every
    ''' other option's inputs.
    ''' </summary>
    Private Sub UltraOptionSet1_ValueChanged(sender As Object, e As EventArgs) Handles UltraOptionSet1.ValueChanged
        Dim showProvisionPeriod As Boolean = False
        Dim showDateScheduleControls As Boolean = False
        Dim showDateScheduleLabel As Boolean = False
        Dim showDateInvoiceLabel As Boolean = False
        Dim showDateInvoiceControls As Boolean = False
        Dim showImportFileLabel As Boolean = False
        Dim showImportFileControl As Boolean = False
        Dim showBrowseFileControl As Boolean = False
        Dim showTransferSchools As Boolean = False

        Select Case UltraOptionSet1.Value
            ' Clear SLA needs no inputs, so every flag stays False.
            Case UtilityOption.ClearSLA

            Case UtilityOption.UpdateScheduleAndTeacherDurations
                showProvisionPeriod = True
                showDateScheduleControls = True
                showDateScheduleLabel = True
            Case UtilityOption.UpdateInvoicesWithLedgerCodes
                showDateInvoiceLabel = True
                showDateInvoiceControls = True
            Case UtilityOption.UpdateSchoolInformation
                showImportFileLabel = True
                showImportFileControl = True
                showBrowseFileControl = True
            Case UtilityOption.TransferSchools
                showTransferSchools = True
                If Not TransferSchoolsLoaded Then
                    ComboLookup.LookupSchool(cbxFromSchool)
                    ComboLookup.LookupSchool(cbxToSchool)
                    TransferSchoolsLoaded = True
                End If
            Case Else
                Debugger.Break()
                MessageBox.Show(String.Format("Unknown UtilityOption '{0}'", UltraOptionSet1.Value), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select


        TortenixProvisionType1.Visible = showProvisionPeriod

        lblFromDateSchedule.Visible = showDateScheduleLabel
        dtpFromDateSchedule.Visible = showDateScheduleControls

        lblFromDateInvoice.Visible = showDateInvoiceLabel
        dtpFromDateInvoice.Visible = showDateInvoiceControls

        lblImportFile.Visible = showImportFileLabel
        txtImportFile.Visible = showImportFileControl
        btnBrowse.Visible = showBrowseFileControl

        pnlTransferSchools.Visible = showTransferSchools
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtImportFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Public Sub ValidateSpreadsheetUpdateSchoolInfo()
        ' Selects the second tab before validation starts.
        tcMain.SelectedTab = tcMain.Tabs(1)
        ' A blank or missing path stops here, before any reporter or importer is created.
        If txtImportFile.Text = "" Then
            CoreFunctions.ShowErrorMessage("Please select the file to import", "Validate Next Step")
            Exit Sub
        End If
        If Not IO.File.Exists(txtImportFile.Text) Then
            CoreFunctions.ShowErrorMessage("The selected file does not exist.", "Validate Next Step")
            Exit Sub
        End If
        m_ProcessReporter = New CoreV4.ProcessProgessReporter(AddressOf Me.setStatusText, Nothing, Nothing, AddressOf ReportProcessResult)
        ' The other options are fixed at False, and CDate(Nothing) gives Date.MinValue.
        DataImport = New DataImport(Common.ConnectionKey, DataImportCommon.ImportType.UpdateSchoolContactInfo, False, False, False, CDate(Nothing), False, m_ProcessReporter, m_ProcessProgressReproterMinor)
        Dim ValidateSpreadsheet = New dValidateSpreadsheet(AddressOf DataImport.ValidateSpreadsheet)
        ' BeginInvoke runs the validation on a thread-pool thread and returns at once. With no
        ' callback, the outcome arrives only through the reporter as ProcessKey "ValidateData".
        ValidateSpreadsheet.BeginInvoke(txtImportFile.Text, Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Background calls re-enter through Invoke, so these controls are touched only on the UI
    ''' thread.
    ''' </summary>
    Protected Sub ReportProcessResult(ByVal result As TortenixProcessResult)
        If InvokeRequired Then
            Invoke(New dReportProcessResult(AddressOf ReportProcessResult), result)
        Else
            ' Any ProcessKey other than these two is ignored.
            Select Case result.ProcessKey
                Case "ValidateData"
                    If Not result.ProcessSuccessful Then
                        MsgBox(String.Format("Validation Failed - {0}", result.ErrorMessage))
                    Else
                        lbInvalidData.DataSource = DataImport.ValidationResult.InvalidData
                        lbValidColumnHeaders.Items.Clear()
                        For Each field In DataImport.ValidationResult.ValidHeaders.Values
                            lbValidColumnHeaders.Items.Add(field.FieldName)
                        Next
                        ' The import starts only when validation finds zero invalid rows;
                        ' otherwise the invalid rows stay listed and nothing is imported.
                        If DataImport.ValidationResult.InvalidData.Count = 0 Then
                            ImportSpreadsheetUpdateSchoolInfo()
                        End If
                    End If
                Case "ImportData"
                    If Not result.ProcessSuccessful Then
                        MsgBox(String.Format("Import Failed - {0}", result.ErrorMessage))
                    Else
                        ' For "ImportData", State holds the DataImportResult with the information
                        ' lines and imported count.
                        Dim importResult As DataImportResult = result.State
                        lbImportInformation.DataSource = importResult.Information
                        lblImportResult.Text = String.Format("Import Successful - {0} records imported.", importResult.RecordsImported)
                        CoreFunctions.ShowMessage(String.Format("Process Complete"), "Update School Contact Info")
                    End If
            End Select
        End If
    End Sub

    Public Sub ImportSpreadsheetUpdateSchoolInfo()
        ' Selects the third tab, then imports the same file in the background with the function
        ' key; the result comes back as "ImportData".
        tcMain.SelectedTab = tcMain.Tabs(2)
        Dim ImportSpreadsheet = New dImportSpreadsheet(AddressOf DataImport.ImportSpreadsheet)
        ImportSpreadsheet.BeginInvoke(m_FunctionKey, txtImportFile.Text, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Called through Invoke from StartProcess, it hands its result message back through
    ''' TransferSchoolsResultMsg instead of a return value.
    ''' </summary>
    Private Sub TransferSchools(ByVal UpdateContext As UpdateContext, ByVal FromSchoolID As Guid, ByVal ToSchoolID As Guid)
        Using school As New Tortenix.Dashboard.School(Common.ConnectionKey)
            TransferSchoolsResultMsg = school.TransferSchools(UpdateContext, FromSchoolID, ToSchoolID)
        End Using
    End Sub

    Private Sub UpdateScheduleAndTeacherDurationsBasedOnPupilDurations(ByVal UpdateContext As UpdateContext)
        Using schedule As New Tortenix.Dashboard.Schedule(Common.ConnectionKey)
            ' This reporter is used here only for progress, which SetProgress updates once per
            ' schedule.
            m_ProcessReporter = New CoreV4.ProcessProgessReporter(AddressOf setStatusText, Nothing, Nothing, AddressOf ReportProcessResult)
            Dim count As Integer = 0
            ' The schedules to change are chosen by the provision period selected in
            ' TortenixProvisionType1.
            Dim schedules As List(Of Guid) = schedule.GetSchedulesToChange(UpdateContext, TortenixProvisionType1.ProvisionPeriod)

            For Each queueID As Guid In schedules
                count += 1
                ' With 40 schedules, the third pass reports 3 of 40 before updating that schedule.
                m_ProcessReporter.SetProgress("Updating Schedules based on Pupil Durations", count, schedules.Count)
                schedule.UpdateScheduleBasedOnPupilDurations(UpdateContext, queueID)
            Next
        End Using
    End Sub


    ''' <summary>
    ''' Wraps the form's progress-maximum, progress-value and status-text setters in delegates so
    ''' the sync can report progress, then shows "Sync Complete" when TestSync returns.
    ''' </summary>
    Private Sub TestResourceSync()
        Dim sync As New ResourceMobileDatabaseSync()
        Dim progressMaximum As New CoreV4.dsetProgressMaximum(AddressOf setProgressMaximum)
        Dim progressValue As New CoreV4.dsetProgressValue(AddressOf setProgressValue)
        Dim progressText As New dSetProgressText(AddressOf setStatusText)
        sync.TestSync(UpdateContext, progressMaximum, progressValue, progressText)
        CoreFunctions.ShowMessage("Sync Complete", "Sync")
    End Sub

End Class
