' Runs a five-tab wizard that imports a spreadsheet of bulk pupil school transfers. Each Next
' click first runs ValidateNextStep for the current tab. Leaving tab 0 builds the DataImport from
' the chosen transfer date and pupil-matching option. Leaving tab 2 checks the file and starts
' validation in the background, and leaving tab 3 starts the import the same way. Background work
' reports back through a ProcessProgessReporter whose callbacks move onto the UI thread with
' Invoke, so the status bar and the result lists update as the work runs.
Imports Tortenix.CoreV4

Public Class frmBulkPupilSchoolTransfer

    ''' <summary>
    ''' Holds the four form callbacks and is handed to DataImport, which lets validation and import
    ''' report status, progress and final results to this form.
    ''' </summary>
    Private m_ProcessReporter As ProcessProgessReporter

    ''' <summary>
    ''' Handed to DataImport as a second reporter next to m_ProcessReporter.
    ''' </summary>
    Private m_ProcessProgressReproterMinor As ProcessProgessReporter

    Private m_currentTabIndex As Integer
    ''' <summary>
    ''' Every tab move goes through this setter, which selects the matching tab and reapplies button
    ''' and label state; the value must be a valid index into tcMain.Tabs.
    ''' </summary>
    Public Property CurrentTabIndex() As Integer
        Get
            Return m_currentTabIndex
        End Get
        Set(ByVal Value As Integer)
            m_currentTabIndex = Value
            tcMain.SelectedTab = tcMain.Tabs(m_currentTabIndex)
            refreshTabLayout()
        End Set
    End Property

    ''' <summary>
    ''' Each case changes only the buttons it names, and the rest keep their earlier state; for
    ''' example btnNext is disabled on tab 4 and is turned back on only on tab 3.
    ''' </summary>
    Private Sub refreshTabLayout()
        Select Case CurrentTabIndex
            Case 0

                btnPrevious.Enabled = False
                btnCancel.Enabled = False
                lblTitle.Text = "Bulk Pupil School Transfer"
                lblSubTitle.Text = ""

            Case 1

                btnPrevious.Enabled = True
                btnCancel.Enabled = True
                lblTitle.Text = "Bulk Pupil School Transfer"
                lblSubTitle.Text = "Please read the instructions below."


            Case 2

                btnCancel.Enabled = True
                lblTitle.Text = "Bulk Pupil School Transfer"
                lblSubTitle.Text = "Select the file containing the data to be imported."


            Case 3

                btnNext.Enabled = True
                lblTitle.Text = "Bulk Pupil School Transfer"
                lblSubTitle.Text = "Validation Results"


            Case 4

                btnCancel.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                lblTitle.Text = "Bulk Pupil School Transfer"
                lblSubTitle.Text = "Import Transfer Results"

        End Select
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblTitle.Text = "Bulk Pupil School Transfer"
        lblSubTitle.Text = "Select the date at which you want all the pupil school transfers to happen."

        ' This key is passed to ImportSpreadsheet when the import starts on leaving tab 3.
        m_FunctionKey = "BulkPupilSchoolTransfer"


        m_ProcessReporter = New ProcessProgessReporter(AddressOf setStatusText, AddressOf setProgressValue, AddressOf setProgressMaximum, AddressOf ReportProcessResult)

        ' Assigning through the property, not the field, applies the tab 0 layout.
        Me.CurrentTabIndex = 0
    End Sub

    ''' <summary>
    ''' Created when Next is clicked on tab 0 and used by later tabs and by ReportProcessResult;
    ''' returning to tab 0 and clicking Next again replaces it.
    ''' </summary>
    Dim DataImport As DataImport
    ''' <summary>
    ''' Returns whether the wizard may advance. Only the two file checks on tab 2 return False;
    ''' every other path returns True.
    ''' </summary>
    Private Function ValidateNextStep() As Boolean
        Dim Result As Boolean = True


        Select Case CurrentTabIndex
            Case 0
                ' The IIf is True only when the option value is exactly "UsePupilUPID"; the
                ' transfer date and match mode are fixed into the import at this point.
                DataImport = New DataImport(Common.ConnectionKey, DataImportCommon.ImportType.BulkPupilSchoolTransfer, False, False, False, dptDateOfTransfer.DateTime, IIf(optPupilMatch.Value = "UsePupilUPID", True, False), m_ProcessReporter, m_ProcessProgressReproterMinor)
            Case 1
                'nec action required on entry
            Case 2
                If txtImportFile.Text = "" Then
                    MsgBox("Please select the file to import")
                    Return False
                Else
                    If Not IO.File.Exists(txtImportFile.Text) Then
                        MsgBox("The selected file does not exist.")
                        Return False
                    End If
                End If

                ' BeginInvoke runs validation on a thread-pool thread and True is returned at
                ' once, so tab 3 shows before results exist; they arrive through
                ' ReportProcessResult under the key "ValidateData".
                Dim dValidateSpreadsheet As New dValidateSpreadsheet(AddressOf DataImport.ValidateSpreadsheet)
                dValidateSpreadsheet.BeginInvoke(txtImportFile.Text, Nothing, Nothing)

                Return True
            Case 3
                ' Starts the import asynchronously, like validation; its outcome comes back under
                ' the key "ImportData".
                Dim dImportSpreadsheet As New dImportSpreadsheet(AddressOf DataImport.ImportSpreadsheet)
                dImportSpreadsheet.BeginInvoke(m_FunctionKey, txtImportFile.Text, Nothing, Nothing)

            Case 4


        End Select
        Return Result
    End Function

    Private Sub btnNext_Click(sender As Object, e As System.EventArgs) Handles btnNext.Click
        If ValidateNextStep() Then
            Me.CurrentTabIndex = Me.CurrentTabIndex + 1
        End If
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As System.EventArgs) Handles btnPrevious.Click
        ' Moving back does not re-run ValidateNextStep; the lower bound depends on
        ' refreshTabLayout disabling btnPrevious on tabs 0 and 4.
        Me.CurrentTabIndex = Me.CurrentTabIndex - 1
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As System.EventArgs) Handles btnBrowse.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtImportFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' The progress setters each call Application.DoEvents so the status bar repaints while the UI
    ''' thread is busy.
    ''' </summary>
    Private m_progressVisible As Boolean
    Public Property ProgressVisible() As Boolean
        Get
            Return m_progressVisible
        End Get
        Set(ByVal Value As Boolean)
            StatusBar.Panels("ProgressBar").Visible = Value
            StatusBar.Panels("StatusText").Visible = Value
            m_progressVisible = Value
            Application.DoEvents()
        End Set
    End Property

    Private m_progressText As String
    Public Property ProgressText() As String
        Get
            Return m_progressText
        End Get
        Set(ByVal Value As String)
            StatusBar.Panels("StatusText").Text = Value
            m_progressText = Value
            Application.DoEvents()
        End Set
    End Property

    Private m_progressMaximum As Double
    Public Property ProgressMaximum() As Double
        Get
            Return m_progressMaximum
        End Get
        Set(ByVal Value As Double)
            StatusBar.Panels("ProgressBar").ProgressBarInfo.Maximum = Value
            m_progressMaximum = Value
            Application.DoEvents()
        End Set
    End Property

    Private m_progressValue As Double
    Public Property ProgressValue() As Double
        Get
            Return m_progressValue
        End Get
        Set(ByVal Value As Double)
            StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = Value
            m_progressValue = Value
            Application.DoEvents()
        End Set
    End Property

    Protected Sub setProgressValue(ByVal progressValue As Integer)
        ' Callbacks can arrive from the background thread started by BeginInvoke; Invoke re-enters
        ' this method on the UI thread, where InvokeRequired is False and the property is set.
        If InvokeRequired Then
            Invoke(New dsetProgressValue(AddressOf setProgressValue), progressValue)
        Else
            ProgressValue = progressValue
        End If
    End Sub

    Protected Sub setProgressMaximum(ByVal progressMaximum As Integer)
        If InvokeRequired Then
            Invoke(New dsetProgressMaximum(AddressOf setProgressMaximum), progressMaximum)
        Else
            ProgressMaximum = progressMaximum
        End If
    End Sub

    Protected Sub setStatusText(ByVal statusText As String)
        If InvokeRequired Then
            Invoke(New dSetProgressText(AddressOf setStatusText), statusText)
        Else
            ProgressText = statusText
        End If
    End Sub

    ''' <summary>
    ''' Branches on ProcessKey. A failure shows the error message; a successful validation fills the
    ''' lists from DataImport.ValidationResult, and a successful import reads its counts from
    ''' result.State.
    ''' </summary>
    Protected Sub ReportProcessResult(ByVal result As TortenixProcessResult)
        If InvokeRequired Then
            Invoke(New dReportProcessResult(AddressOf ReportProcessResult), result)
        Else
            Select Case result.ProcessKey
                Case "ValidateData"
                    If result.ProcessSuccessful = False Then
                        MsgBox(String.Format("Validation Failed - {0}", result.ErrorMessage))
                    Else
                        lbInvalidData.DataSource = DataImport.ValidationResult.InvalidData
                        lbValidColumnHeaders.Items.Clear()
                        For Each [Field] As DataImportField In DataImport.ValidationResult.ValidHeaders.Values
                            lbValidColumnHeaders.Items.Add([Field].FieldName)
                        Next
                    End If
                Case "ImportData"

                    If result.ProcessSuccessful = False Then
                        MsgBox(String.Format("Import Failed - {0}", result.ErrorMessage))
                    Else
                        ' For "ImportData", State is expected to hold a DataImportResult giving
                        ' the information lines and the record count.
                        Dim tmpResult As DataImportResult = result.State
                        lbImportInformation.DataSource = tmpResult.Information
                        lblImportResult.Text = String.Format("Import Successful - {0} records imported.", tmpResult.RecordsImported)
                    End If


            End Select

        End If
    End Sub

    ''' <summary>
    ''' These delegates give BeginInvoke a typed signature for running the DataImport methods
    ''' asynchronously.
    ''' </summary>
    Private Delegate Sub dImportSpreadsheet(ByVal filePath As String, ByVal FunctionKey As String)
    Private Delegate Sub dValidateSpreadsheet(ByVal filePath As String)

    ''' <summary>
    ''' Only the "Close" tool is handled; other tool keys are ignored.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Select Case e.Tool.Key
            Case "Close"
                Me.Close()
        End Select
    End Sub

    Private Sub btnCreateTemplate_Click(sender As Object, e As System.EventArgs) Handles btnCreateTemplate.Click
        ' The template workbook is built before the dialog opens and is saved only if the user
        ' confirms with OK.
        Dim wb As Infragistics.Documents.Excel.Workbook = DataImport.CreateTemplateFile()
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            wb.Save(SaveFileDialog1.FileName)
        End If
    End Sub
End Class
