' A user control that shows one teacher's employment, pay code, police check, bank and FTE details
' from a tblTeacher record and writes edits back to it. Display fills the controls and keeps the
' record in m_tblTeacher, and UpdateData copies the controls back into that same record, so
' Display must run before UpdateData or the new FTE button. Every field change, FTE addition, grid
' cell edit and row deletion raises Modified, so the host can track unsaved changes. The contract
' FTE panel shows only when the contract basis is 1 and the education parameter
' UseTeacherContracts is on.
Imports Tortenix.DataObject.Models

Imports Tortenix.DataObject
Imports Infragistics.Win.UltraWinGrid

Public Class TortenixPayDetails

    ''' <summary>
    ''' The handlers stay wired while Display sets control values, so calling Display also raises
    ''' this event for each field whose value changes.
    ''' </summary>
    Public Event Modified()

    ''' <summary>
    ''' Holds the record last passed to Display and is Nothing until then; UpdateData and the FTE
    ''' handlers use it without a null check.
    ''' </summary>
    Private m_tblTeacher As tblTeacher


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupTeacherContract(Me.cbxContract)
        ' The contract lookup is filled before AddHandlers runs, so loading the combo does not
        ' raise Modified.
        If Not ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseTeacherContracts Then pnlContractFTE.Visible = False

        AddHandlers()
    End Sub

    ''' <summary>
    ''' Routes every editable field's change event to FormDataChanged. optEmploymentStatus also has
    ''' its own Handles-based handler, which updates panel visibility.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler optEmploymentStatus.ValueChanged, AddressOf FormDataChanged
        AddHandler chkQualifiedTeacher.CheckedChanged, AddressOf FormDataChanged
        AddHandler txtDfEENo.TextChanged, AddressOf FormDataChanged
        AddHandler txtNINumber.TextChanged, AddressOf FormDataChanged
        AddHandler txtPayReference.TextChanged, AddressOf FormDataChanged
        AddHandler txtTravelBase.TextChanged, AddressOf FormDataChanged
        AddHandler dtpDateFinished.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpDateStarted.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpDOB.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpPoliceCheck.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpPoliceCheckSubmitted.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxContract.ValueChanged, AddressOf FormDataChanged
        AddHandler txtPoliceCheckRef.TextChanged, AddressOf FormDataChanged
        AddHandler txtPayCode.TextChanged, AddressOf FormDataChanged
        AddHandler txtBackPayCode.TextChanged, AddressOf FormDataChanged
        AddHandler txtSickPayCode.TextChanged, AddressOf FormDataChanged
        AddHandler txtExpenseCode.TextChanged, AddressOf FormDataChanged
        AddHandler txtBankAccountName.TextChanged, AddressOf FormDataChanged
        AddHandler txtBankAccountNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtBankAccountSortCode.TextChanged, AddressOf FormDataChanged


    End Sub

    Private Sub FormDataChanged(sender As Object, e As EventArgs)
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Copies the record into the controls. Each nullable date sets its picker's Checked flag; when
    ''' a date has no value, the picker keeps its previous Value but is unchecked, and UpdateData
    ''' reads unchecked as Nothing.
    ''' </summary>
    Public Sub Display(ByVal tblTeacher As tblTeacher)

        txtNINumber.Text = tblTeacher.NINumber
        txtPayReference.Text = tblTeacher.PayReference
        txtDfEENo.Text = tblTeacher.DfEENo
        txtTravelBase.Text = tblTeacher.TravelBase
        txtPoliceCheckRef.Value = tblTeacher.tblContact.DBSCheckRef

        If tblTeacher.DateStarted.HasValue Then
            dtpDateStarted.Value = tblTeacher.DateStarted.Value
            dtpDateStarted.Checked = True
        Else
            dtpDateStarted.Checked = False
        End If
        If tblTeacher.DateFinished.HasValue Then
            dtpDateFinished.Value = tblTeacher.DateFinished.Value
            dtpDateFinished.Checked = True
        Else
            dtpDateFinished.Checked = False
        End If
        If tblTeacher.tblContact.DOB.HasValue Then
            dtpDOB.Value = tblTeacher.tblContact.DOB.Value
            dtpDOB.Checked = True
        Else
            dtpDOB.Checked = False
        End If
        'Police Check Completed
        If tblTeacher.tblContact.DBSCheck.HasValue Then
            dtpPoliceCheck.Value = tblTeacher.tblContact.DBSCheck.Value
            dtpPoliceCheck.Checked = True
        Else
            dtpPoliceCheck.Checked = False
        End If
        'Police Check Submitted

        If tblTeacher.tblContact.DBSCheckSubmit.HasValue Then
            dtpPoliceCheckSubmitted.Value = tblTeacher.tblContact.DBSCheckSubmit.Value
            dtpPoliceCheckSubmitted.Checked = True
        Else
            dtpPoliceCheckSubmitted.Checked = False
        End If

        ' Out-of-range values are corrected on the record itself, so a stored 5 becomes 0 just by
        ' displaying it.
        If tblTeacher.ContractBasis < 0 Or tblTeacher.ContractBasis > 2 Then tblTeacher.ContractBasis = 0
        optEmploymentStatus.Value = tblTeacher.ContractBasis

        cbxContract.Value = tblTeacher.TeacherContract

        Select Case tblTeacher.QualifiedTeacher
            Case True : chkQualifiedTeacher.Checked = True
            Case False : chkQualifiedTeacher.Checked = False
        End Select

        ' Panel visibility is recomputed from the record, because the option value set above may
        ' not differ from the previous value.
        If tblTeacher.ContractBasis = 1 AndAlso ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseTeacherContracts Then
            pnlContractFTE.Visible = True
        Else
            pnlContractFTE.Visible = False
        End If

        txtPayCode.Text = tblTeacher.StdPayCode
        txtBackPayCode.Text = tblTeacher.BackPayCode
        txtSickPayCode.Text = tblTeacher.SickPayCode
        txtExpenseCode.Text = tblTeacher.ExpensesCode


        txtBankAccountName.Text = tblTeacher.BankAccountName
        txtBankAccountNo.Text = tblTeacher.BankAccountNo
        txtBankAccountSortCode.Text = tblTeacher.BankAccountSortCode


        ' The grid binds straight to the record's tblTeacherFTEs collection, so FTE edits change
        ' the record at once, without UpdateData.
        m_tblTeacher = tblTeacher

        bsTeacherFTE.DataSource = m_tblTeacher.tblTeacherFTEs
        dgFTE.DataSource = bsTeacherFTE

    End Sub

    ''' <summary>
    ''' Writes the controls back into m_tblTeacher. Each date goes through CDate(ToShortDateString),
    ''' which drops the time of day and stores midnight of the picked date.
    ''' </summary>
    Public Sub UpdateData()




        m_tblTeacher.NINumber = txtNINumber.Text
        m_tblTeacher.PayReference = txtPayReference.Text
        m_tblTeacher.DfEENo = txtDfEENo.Text
        m_tblTeacher.TravelBase = txtTravelBase.Text
        m_tblTeacher.tblContact.DBSCheckRef = txtPoliceCheckRef.Text

        ' When the finish date is checked on a record that is not archived, the user is asked
        ' whether to archive it. The Else branch clears DateFinished, and the next block sets it
        ' again if the picker is checked. The net result is that a finish date is stored only when
        ' the picker is checked.
        If dtpDateFinished.Checked = True AndAlso m_tblTeacher.Archive = False Then            ' if finished date is picked then offer to archive the teacher
            If CoreV4.CoreFunctions.Question("This teacher has a finish date entered - would you like to archive the record?", "Teacher") Then
                m_tblTeacher.Archive = True
            End If
        Else
            m_tblTeacher.DateFinished = Nothing
        End If
        If dtpDateFinished.Checked Then
            m_tblTeacher.DateFinished = CDate(dtpDateFinished.Value.ToShortDateString)
        End If
        If dtpDOB.Checked Then
            m_tblTeacher.tblContact.DOB = CDate(dtpDOB.Value.ToShortDateString)
        Else
            m_tblTeacher.tblContact.DOB = Nothing
        End If
        If dtpDateStarted.Checked Then
            m_tblTeacher.DateStarted = CDate(dtpDateStarted.Value.ToShortDateString)
        Else
            m_tblTeacher.DateStarted = Nothing

        End If
        If dtpPoliceCheck.Checked Then
            m_tblTeacher.tblContact.DBSCheck = CDate(dtpPoliceCheck.Value.ToShortDateString)
        Else
            m_tblTeacher.tblContact.DBSCheck = Nothing
        End If

        If dtpPoliceCheckSubmitted.Checked Then
            m_tblTeacher.tblContact.DBSCheckSubmit = CDate(dtpPoliceCheckSubmitted.Value.ToShortDateString)
        Else
            m_tblTeacher.tblContact.DBSCheckSubmit = Nothing
        End If

        ' Repeats the DOB write from above with the same result.
        If dtpDOB.Checked Then
            m_tblTeacher.tblContact.DOB = CDate(dtpDOB.Value.ToShortDateString)
        Else
            m_tblTeacher.tblContact.DOB = Nothing

        End If

        ' Stores the option set value as is, so the 0 to 2 range applied in Display is not checked
        ' here.
        m_tblTeacher.ContractBasis = optEmploymentStatus.Value

        If chkQualifiedTeacher.Checked = True Then
            m_tblTeacher.QualifiedTeacher = True
        Else
            m_tblTeacher.QualifiedTeacher = False
        End If

        m_tblTeacher.TeacherContract = cbxContract.Value


        m_tblTeacher.StdPayCode = txtPayCode.Text
        m_tblTeacher.BackPayCode = txtBackPayCode.Text
        m_tblTeacher.SickPayCode = txtSickPayCode.Text
        m_tblTeacher.ExpensesCode = txtExpenseCode.Text

        m_tblTeacher.BankAccountName = txtBankAccountName.Text
        m_tblTeacher.BankAccountNo = txtBankAccountNo.Text
        m_tblTeacher.BankAccountSortCode = txtBankAccountSortCode.Text


    End Sub


    ''' <summary>
    ''' Adds an FTE row for the picked date with a default FTE of 1.0, unless an existing entry
    ''' already has that exact FTEDate value. In that case an error is shown and nothing is added.
    ''' </summary>
    Private Sub btnNewFTE_Click(sender As Object, e As EventArgs) Handles btnNewFTE.Click


        For Each item As tblTeacherFTE In m_tblTeacher.tblTeacherFTEs
            If item.FTEDate = dtpFTEDate.Value Then
                CoreV4.CoreFunctions.ShowErrorMessage("An FTE for this date already exists", "Add New FTE")
                Exit Sub
            End If
        Next
        ' item does not exist, add it
        Dim newFTE As New tblTeacherFTE
        newFTE.TeacherID = m_tblTeacher.TeacherID
        newFTE.FTEDate = dtpFTEDate.Value
        newFTE.FTE = 1.0
        Me.m_tblTeacher.tblTeacherFTEs.Add(newFTE)
        ' Rebinding refreshes the grid so the added item appears. The next line then selects the
        ' last row, taking it to be the new one.
        dgFTE.DataBind()
        dgFTE.ActiveRow = dgFTE.Rows(dgFTE.Rows.Count - 1)
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Grid cell edits change the bound FTE records directly, so they count as modifications.
    ''' </summary>
    Private Sub dgFTE_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles dgFTE.AfterCellUpdate
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Deleted rows leave the bound collection, which changes the record, so this raises Modified
    ''' too.
    ''' </summary>
    Private Sub dgFTE_AfterRowsDeleted(sender As Object, e As EventArgs) Handles dgFTE.AfterRowsDeleted
        RaiseEvent Modified()
    End Sub

    Private Sub txtContactHours_TextChanged(sender As Object, e As EventArgs)
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Keeps the panel in step with the option. For example, a value of 1 with UseTeacherContracts
    ''' on shows the panel, while 0 or 2 hides it.
    ''' </summary>
    Private Sub optEmploymentStatus_ValueChanged(sender As Object, e As EventArgs) Handles optEmploymentStatus.ValueChanged
        pnlContractFTE.Visible = CBool(optEmploymentStatus.Value = 1 AndAlso ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseTeacherContracts)
    End Sub

    Private Sub EmploymentStatus_CheckedChanged(sender As Object, e As EventArgs)
        Try

            If optEmploymentStatus.Value = 1 AndAlso ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseTeacherContracts Then
                pnlContractFTE.Visible = True
            Else
                pnlContractFTE.Visible = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs before an FTEDate cell takes its new value. If any row in the grid already holds that
    ''' date, the edit is cancelled and a message is shown, which keeps FTE dates unique, as
    ''' btnNewFTE_Click does for new rows.
    ''' </summary>
    Private Sub dgFTE_BeforeCellUpdate(sender As Object, e As BeforeCellUpdateEventArgs) Handles dgFTE.BeforeCellUpdate
        If e.Cell.Column.Key = "FTEDate" Then
            For Each row As UltraGridRow In dgFTE.Rows
                If row.Cells("FTEDate").Value = e.NewValue Then
                    e.Cancel = True
                    CoreV4.CoreFunctions.ShowErrorMessage("This date is already declared", "Duplicate FTE date")
                    Exit Sub
                End If
            Next
        End If
    End Sub
End Class
