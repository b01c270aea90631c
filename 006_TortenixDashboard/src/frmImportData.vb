''' <summary>
''' Walks the user through a data import as a five-tab wizard: choose an import type, read
''' instructions, pick a file, review validation, then view the import results. Each Next click
''' calls ValidateNextStep for the current tab and only advances when it returns True. The first tab
''' builds the DataImport object that every later step and export button shares. The file tab starts
''' validation and the validation tab starts the import, both on a background thread through
''' delegate BeginInvoke. The work reports back through two ProcessProgessReporter instances whose
''' callbacks marshal onto the UI thread, and ReportProcessResult fills the result lists and
''' re-enables Next.
''' </summary>
Public Class frmImportData
    Inherits CoreV4.frmBase

    ''' <summary>
    ''' These delegate types exist so DataImport methods can be started with BeginInvoke, which runs
    ''' them off the UI thread and returns at once.
    ''' </summary>
    Private Delegate Sub dImportSpreadsheet(ByVal filePath As String, ByVal FunctionKey As String)
    Private Delegate Sub dValidateSpreadsheet(ByVal filePath As String)

    ''' <summary>
    ''' Main reporter: its callbacks drive the status bar text and progress panels and deliver each
    ''' finished process to ReportProcessResult.
    ''' </summary>
    Private m_ProcessReporter As CoreV4.ProcessProgessReporter
    ''' <summary>
    ''' Secondary reporter with no result callback; the values it reports are only stored in the
    ''' Minor properties and are not shown anywhere on this form.
    ''' </summary>
    Private m_ProcessReporterMinor As CoreV4.ProcessProgessReporter
    Private m_currentTabIndex As Integer
    ''' <summary>
    ''' Set only after a successful import; btnSaveError_Click returns without doing anything while
    ''' it is Nothing.
    ''' </summary>
    Public m_resultState As DataImportResult
    ''' <summary>
    ''' Stays Nothing until the user leaves the first tab with Next; every later step and export
    ''' button works on this one instance.
    ''' </summary>
    Private DataImport As DataImport
    ''' <summary>
    ''' Caption of the chosen import type, appended to the title on every tab.
    ''' </summary>
    Private m_ImportTypeText As String = ""

    ''' <summary>
    ''' Setting this switches the visible tab and reapplies the button and title layout, so steps
    ''' should always change through this property rather than through tcMain directly; the value
    ''' must be a valid index into tcMain.Tabs.
    ''' </summary>
    Public Property CurrentTabIndex As Integer
        Get
            Return m_currentTabIndex
        End Get
        Set(ByVal value As Integer)
            m_currentTabIndex = value
            tcMain.SelectedTab = tcMain.Tabs(m_currentTabIndex)
            refreshTabLayout()
        End Set
    End Property

    ''' <summary>
    ''' Each case sets only the buttons it names, so the others keep their previous state. For
    ''' example, Previous stays enabled from tab 1 through tab 3. Tab 3 leaves Next disabled until a
    ''' successful validation re-enables it. Tab 4 disables Next, Previous and Cancel, so the
    ''' results tab is the last step and the form is then closed from the toolbar.
    ''' </summary>
    Private Sub refreshTabLayout()

        Select Case CurrentTabIndex
            Case 0 'Import type
                btnPrevious.Enabled = False
                btnCancel.Enabled = False
                lblTitle.Text = "Data Import - " & m_ImportTypeText
                lblSubTitle.Text = "Select the type of data you would like to import."
            Case 1 'Import type - Instructions
                btnPrevious.Enabled = True
                btnCancel.Enabled = True
                lblTitle.Text = "Data Import - " & m_ImportTypeText
                lblSubTitle.Text = "Please read the instructions below."
            Case 2 'Import file selection
                btnCancel.Enabled = True
                btnNext.Enabled = True
                lblTitle.Text = "Data Import - " & m_ImportTypeText
                lblSubTitle.Text = "Select the file containing the data to be imported."
            Case 3 'Validation
                btnNext.Enabled = True
                lblTitle.Text = "Data Import - " & m_ImportTypeText
                lblSubTitle.Text = "Validation Results"
                btnNext.Enabled = False
            Case 4 'Import results
                btnCancel.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                lblTitle.Text = "Data Import - " & m_ImportTypeText
                lblSubTitle.Text = "Import Results"
        End Select
    End Sub

    Public Sub New()
        MyBase.New
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        lblTitle.Text = "Data Import"
        lblSubTitle.Text = "Select the type of data you would like to import."

        ' The base form's function key; it is passed to ImportSpreadsheet when the import starts.
        Me.m_FunctionKey = "DataImport"
        ' Each reporter callback is a form method that re-invokes itself on the UI thread, so
        ' DataImport can report from its worker thread.
        m_ProcessReporter = New CoreV4.ProcessProgessReporter(New CoreV4.dSetProgressText(AddressOf setStatusText) _
                                                      , New CoreV4.dsetProgressValue(AddressOf setProgressValue) _
                                                      , New CoreV4.dsetProgressMaximum(AddressOf setProgressMaximum) _
                                                      , New CoreV4.dReportProcessResult(AddressOf ReportProcessResult))
        m_ProcessReporterMinor = New CoreV4.ProcessProgessReporter(New CoreV4.dSetProgressText(AddressOf setStatusTextMinor) _
                                                      , New CoreV4.dsetProgressValue(AddressOf setProgressValueMinor) _
                                                      , New CoreV4.dsetProgressMaximum(AddressOf setProgressMaximumMinor))
        ' Assigning through the property rather than the field applies the tab 0 layout, which
        ' disables Previous and Cancel.
        CurrentTabIndex = 0
    End Sub

    ''' <summary>
    ''' Does the work needed to leave the current tab and returns whether Next may advance. The
    ''' validation and import calls return as soon as the work is queued, so the tab moves on before
    ''' the work finishes and the outcome arrives later through ReportProcessResult.
    ''' </summary>
    Private Function ValidateNextStep() As Boolean
        Select Case CurrentTabIndex
            Case 0 'Import type selection
                ' A new DataImport is built every time the user leaves tab 0. Going back and
                ' choosing another type therefore discards any earlier validation state, and the
                ' option values are read even when those controls are hidden.
                Me.DataImport = New DataImport(CoreV4.Common.ConnectionKey, optImportType.Value, optUseSerialNo.Value, optIsHire.Value, False, Nothing, False, m_ProcessReporter, m_ProcessReporterMinor)
                m_ImportTypeText = optImportType.Text
            Case 1 'Import type - Instructions
            Case 2 'Import file selection
                ' An empty path or a missing file keeps the user on the file tab, and no
                ' validation is started.
                If txtImportFile.Text = "" Then
                    CoreV4.CoreFunctions.ShowErrorMessage("Please select the file to import", "Validate Next Step")
                    Return False
                End If
                If Not System.IO.File.Exists(txtImportFile.Text) Then
                    CoreV4.CoreFunctions.ShowErrorMessage("The selected file does not exist.", "Validate Next Step")
                    Return False
                End If

                Dim d As New dValidateSpreadsheet(AddressOf Me.DataImport.ValidateSpreadsheet)
                ' No callback or EndInvoke is supplied, so the form learns the outcome only
                ' through the reporter that DataImport was given.
                d.BeginInvoke(txtImportFile.Text, Nothing, Nothing)
                Return True

            Case 3 'Validation

                ' Reached only when Next is enabled on the validation tab, which
                ' ReportProcessResult allows only after validation succeeded.
                Dim d As New dImportSpreadsheet(AddressOf Me.DataImport.ImportSpreadsheet)
                d.BeginInvoke(Me.m_FunctionKey, txtImportFile.Text, Nothing, Nothing)

            Case 4 'Import results

        End Select
        Return True
    End Function

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' The wizard advances by exactly one tab, and only when the step's checks and work were
        ' started.
        If ValidateNextStep() Then
            CurrentTabIndex += 1
        End If
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        ' There is no lower-bound check; this relies on Previous being disabled on tab 0.
        CurrentTabIndex -= 1
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        ' Only copies the chosen path; whether the file exists is checked later, when Next is
        ' clicked on the file tab.
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtImportFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Writes the error lines from the last validation run to a text file, one per line. This is
    ''' the same collection that is bound to lbInvalidData.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Dim d As New SaveFileDialog
        d.Filter = "txt files (*.txt)|*.txt"

        If d.ShowDialog = Windows.Forms.DialogResult.OK Then
            Using sw As New IO.StreamWriter(d.FileName)
                For Each errorMsg In Me.DataImport.ValidationResult.InvalidData
                    sw.WriteLine(errorMsg)
                Next
            End Using
        End If
    End Sub

    Private Sub btnSaveError_Click(sender As Object, e As EventArgs) Handles btnSaveError.Click
        Dim d As New SaveFileDialog
        d.Filter = "txt files (*.txt)|*.txt"

        Dim result As DataImportResult = m_resultState
        ' This returns before the dialog opens, so nothing happens until an import has succeeded.
        If result Is Nothing Then Return
        If d.ShowDialog = Windows.Forms.DialogResult.OK Then
            Using sw As New IO.StreamWriter(d.FileName)
                For Each errorMsg In result.Information
                    sw.WriteLine(errorMsg)
                Next
            End Using
        End If
    End Sub

    Private Sub btnValid_Click(sender As Object, e As EventArgs)
        ' The workbook is built before the save dialog opens, so the work is done even if the user
        ' cancels.
        Dim validData As Infragistics.Documents.Excel.Workbook = Me.DataImport.CreateValidData
        Dim d As New SaveFileDialog
        d.Filter = "xls files (*.xls)|*.xls"

        If d.ShowDialog = Windows.Forms.DialogResult.OK Then
            validData.Save(d.FileName)
        End If
    End Sub

    Private Sub btnInvalid_Click(sender As Object, e As EventArgs)
        Dim invalidData As Infragistics.Documents.Excel.Workbook = Me.DataImport.CreateInvalidData
        Dim d As New SaveFileDialog
        d.Filter = "xls files (*.xls)|*.xls"

        If d.ShowDialog = Windows.Forms.DialogResult.OK Then
            invalidData.Save(d.FileName)
        End If

    End Sub

#Region "Create template"
    Private Sub btnCreateTemplate_Click(sender As Object, e As EventArgs) Handles btnCreateTemplate.Click
        ' The template depends on the import type chosen on tab 0, because that choice built this
        ' DataImport instance.
        Dim TemplateData As Infragistics.Documents.Excel.Workbook = Me.DataImport.CreateTemplateFile
        Dim d As New SaveFileDialog
        d.Filter = "xls files (*.xls)|*.xls"

        If d.ShowDialog = Windows.Forms.DialogResult.OK Then
            TemplateData.Save(d.FileName)
        End If

    End Sub

#End Region


#Region "Progress bar items"

    ''' <summary>
    ''' These fields hold the last values pushed to the status bar, so the getters return them
    ''' without reading the controls.
    ''' </summary>
    Private m_progressVisible As Boolean
    Private m_progressText As String
    Private m_progressMaximum As Double
    Private m_progressValue As Double

    Public Property ProgressVisible As Boolean
        Get
            Return m_progressVisible
        End Get
        Set(ByVal value As Boolean)
            StatusBar.Panels("ProgressBar").Visible = value
            StatusBar.Panels("StatusText").Visible = value
            m_progressVisible = value
            ' Each setter runs on the UI thread, reached through Invoke from the set* methods.
            ' DoEvents processes pending window messages so the status bar change paints
            ' immediately, and it also lets other queued user input run during the call.
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property

    Public Property ProgressText As String
        Get
            Return m_progressText
        End Get
        Set(ByVal value As String)
            StatusBar.Panels("StatusText").Text = value
            m_progressText = value
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property

    Public Property ProgressMaximum As Double
        Get
            Return m_progressMaximum
        End Get
        Set(ByVal value As Double)
            ' The progress bar takes an Integer; CInt rounds to the nearest whole number, with
            ' halves going to the even number (2.5 becomes 2).
            StatusBar.Panels("ProgressBar").ProgressBarInfo.Maximum = CInt(value)
            m_progressMaximum = value
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property

    Public Property ProgressValue As Double
        Get
            Return m_progressValue
        End Get
        Set(ByVal value As Double)
            StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = CInt(value)
            m_progressValue = value
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property

    ''' <summary>
    ''' Reporter callback that may arrive on the worker thread. If so, it calls itself again through
    ''' Invoke, which waits until the UI thread has updated the status bar; that second call takes
    ''' the Else branch. The Integer value widens into the Double property.
    ''' </summary>
    Protected Sub setProgressValue(ByVal progressValue As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New CoreV4.dsetProgressValue(AddressOf setProgressValue), progressValue)
        Else
            Me.ProgressValue = progressValue
        End If
    End Sub

    Protected Sub setProgressMaximum(ByVal progressMaximum As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New CoreV4.dsetProgressMaximum(AddressOf setProgressMaximum), progressMaximum)
        Else
            Me.ProgressMaximum = progressMaximum
        End If
    End Sub

    Protected Sub setStatusText(ByVal statusText As String)
        If Me.InvokeRequired Then
            Me.Invoke(New CoreV4.dSetProgressText(AddressOf setStatusText), statusText)
        Else
            Me.ProgressText = statusText
        End If
    End Sub
#End Region

#Region "Progress bar items - Minor"

    ''' <summary>
    ''' Unlike the main set, these setters only store values and touch no control.
    ''' </summary>
    Private m_progressVisibleMinor As Boolean
    Private m_progressTextMinor As String
    Private m_progressMaximumMinor As Double
    Private m_progressValueMinor As Double

    Public Property ProgressVisibleMinor As Boolean
        Get
            Return m_progressVisibleMinor
        End Get
        Set(ByVal value As Boolean)
            m_progressVisibleMinor = value
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property

    Public Property ProgressTextMinor As String
        Get
            Return m_progressTextMinor
        End Get
        Set(ByVal value As String)
            m_progressTextMinor = value
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property

    Public Property ProgressMaximumMinor As Double
        Get
            Return m_progressMaximumMinor
        End Get
        Set(ByVal value As Double)
            m_progressMaximumMinor = value
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property

    Public Property ProgressValueMinor As Double
        Get
            Return m_progressValueMinor
        End Get
        Set(ByVal value As Double)
            m_progressValueMinor = value
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property

    Protected Sub setProgressValueMinor(ByVal progressValueMinor As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New CoreV4.dsetProgressValue(AddressOf setProgressValueMinor), progressValueMinor)
        Else
            Me.ProgressValueMinor = progressValueMinor
        End If
    End Sub

    Protected Sub setProgressMaximumMinor(ByVal progressMaximumMinor As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New CoreV4.dsetProgressMaximum(AddressOf setProgressMaximumMinor), progressMaximumMinor)
        Else
            Me.ProgressMaximumMinor = progressMaximumMinor
        End If
    End Sub

    Protected Sub setStatusTextMinor(ByVal statusTextMinor As String)
        If Me.InvokeRequired Then
            Me.Invoke(New CoreV4.dSetProgressText(AddressOf setStatusTextMinor), statusTextMinor)
        Else
            Me.ProgressTextMinor = statusTextMinor
        End If
    End Sub


#End Region


#Region "Report process result"
    ''' <summary>
    ''' Runs when DataImport finishes a process and is marshalled onto the UI thread the same way as
    ''' the progress callbacks. Only the "ValidateData" and "ImportData" keys are handled; any other
    ''' key is ignored.
    ''' </summary>
    Protected Sub ReportProcessResult(ByVal result As CoreV4.TortenixProcessResult)
        If Me.InvokeRequired Then
            Me.Invoke(New CoreV4.dReportProcessResult(AddressOf Me.ReportProcessResult), result)
        Else

            Select Case result.ProcessKey
                Case "ValidateData"
                    If Not result.ProcessSuccessful Then
                        ' On a failed validation, Next stays disabled so the import cannot start,
                        ' while Previous stays usable to pick another file.
                        btnNext.Enabled = False
                        CoreV4.CoreFunctions.ShowErrorMessage(String.Format("Validation Failed - {0}", result.ErrorMessage), "Report Process Result")
                    Else
                        btnNext.Enabled = True


                        ' The list is bound directly to the validation result's collection, so
                        ' btnSave_Click exports exactly what is shown here.
                        lbInvalidData.DataSource = Me.DataImport.ValidationResult.InvalidData


                        lbValidColumnHeaders.Items.Clear()
                        ' Only the field names of the recognised headers are listed, taken from
                        ' the ValidHeaders values.
                        For Each fld As DataImportField In Me.DataImport.ValidationResult.ValidHeaders.Values
                            lbValidColumnHeaders.Items.Add(fld.FieldName)
                        Next

                    End If
                Case "ImportData"

                    If Not result.ProcessSuccessful Then
                        CoreV4.CoreFunctions.ShowErrorMessage(String.Format("Import Failed - {0}", result.ErrorMessage), "Report Process Result")
                    Else
                        ' On success, State carries the DataImportResult; keeping it in
                        ' m_resultState enables btnSaveError_Click.
                        Dim ImportResult As DataImportResult = CType(result.State, DataImportResult)

                        Me.lbImportInformation.DataSource = ImportResult.Information

                        Me.lblImportResult.Text = String.Format("Import Successful - {0} records imported.", ImportResult.RecordsImported)
                        m_resultState = CType(result.State, DataImportResult)
                    End If
            End Select
        End If
    End Sub
#End Region
    Private m_GMValidationResult As List(Of InvalidData)

    Private Sub SetGMValidationErrors()
        lbInvalidData.DataSource = (From o In m_GMValidationResult Select o.ErrorMsg).ToList
    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        ' Only the "Close" tool key is handled; any other tool click does nothing.
        Select Case e.Tool.Key
            Case "Close"
                Me.Close()
        End Select
    End Sub

    Private Sub optImportType_ValueChanged(sender As Object, e As EventArgs) Handles optImportType.ValueChanged
        ' Sets which extra options are visible. The serial-number option is shown for types 13 to
        ' 16, and the hire option only for 14 to 16. Both values are still passed to DataImport on
        ' leaving tab 0, whether or not they are visible.
        Select Case optImportType.Value

            Case 14, 15, 16 'Pupil resource hire, school resource hire, school pupil resource hire
                lblUseSerialNo.Visible = True
                optUseSerialNo.Visible = True
                lblIsHire.Visible = True
                optIsHire.Visible = True

            Case 13 'Resource
                lblUseSerialNo.Visible = True
                optUseSerialNo.Visible = True
                lblIsHire.Visible = False
                optIsHire.Visible = False
            Case Else
                lblUseSerialNo.Visible = False
                optUseSerialNo.Visible = False
                lblIsHire.Visible = False
                optIsHire.Visible = False
        End Select
    End Sub

    Private Sub btnSeparateValid_Click(sender As Object, e As EventArgs) Handles btnSeparateValid.Click

    End Sub

End Class
