' Creates a new pupil tuition credit for a debtor, or shows an existing one where only the
' duration can be changed. The caller first uses a Display overload to supply the debtor, an
' optional pupil list and an optional existing record. Changes to the activity rate, funding or
' duration run Calculate, which prices the duration from the latest matching activity rate charge.
' UpdateOK either writes the duration back into the held record or builds a new record. A new
' record goes to listeners through TuitionCreditRaised and is not stored by this form.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models

Public Class frmNewPupilTuitionCredit
    Inherits frmSingleBase
#Region "Class Level Variables"
    Private m_dtoPupilNameLookupList As New List(Of dtoPupilNameLookup)
    Private m_Debtor As Guid
    ''' <summary>
    ''' Holds the existing record being edited, or Nothing for a new credit; UpdateOK uses this to
    ''' choose between updating and creating.
    ''' </summary>
    Private m_tblPupilTuitionCredit As tblPupilTuitionCredit
    Public Event TuitionCreditRaised(ByVal tblPupilTuitionCredit As tblPupilTuitionCredit)
    Public Event TuitionCreditsChanged()
    ''' <summary>
    ''' Compared directly against optPaymentType.Value, so the option values must match these
    ''' numbers: Cash is 0, Cheque is 1 and OnAccount is 5.
    ''' </summary>
    Private Enum PaymentType
        Cash
        Cheque
        OnAccount = 5
    End Enum
    Public Enum DisplayMode
        NewMode
        EditMode
    End Enum
    ''' <summary>
    ''' Starts as NewMode, the enum's zero value, until Display sets it; only the duration handler
    ''' reads it.
    ''' </summary>
    Private m_DisplayMode As DisplayMode
#End Region

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "New Tuition Credit"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If cbxActivityRate.Value <> Nothing Then
            SetLedgerCode()
            Calculate()
        End If
        ' Department and funding are only hidden, not cleared; they are still filled and UpdateOK
        ' still reads them.
        If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDepartment Then
            lblDepartment.Visible = False
            cbxDepartment.Visible = False
        End If
        If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseFunding Then
            lblFunding.Visible = False
            cbxFunding.Visible = False
        End If
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupFunding(cbxFunding)
        ComboLookup.LookupBillingType(cbxBillingType)
        ComboLookup.LookupLedgerCode(cbxLedgerCode)
        ComboLookup.LookupActivityRateByTuitionCredit(cbxActivityRate, False)
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' The edit overload passes no pupil list so that the other overload does not switch the mode
    ''' back to NewMode.
    ''' </summary>
    Public Sub Display(ByVal Debtor As Guid, ByVal editPupilTuitionCredit As tblPupilTuitionCredit)
        m_DisplayMode = DisplayMode.EditMode
        Me.Display(Debtor, Nothing, editPupilTuitionCredit)
    End Sub
    Public Sub Display(ByVal Debtor As Guid, ByVal PupilNameLookupList As List(Of dtoPupilNameLookup), ByVal editPupilTuitionCredit As tblPupilTuitionCredit)
        m_Debtor = Debtor
        m_tblPupilTuitionCredit = editPupilTuitionCredit

        ' A supplied list means a new credit; the pupil combo is only filled in this case.
        If Not (PupilNameLookupList Is Nothing) Then
            m_dtoPupilNameLookupList = PupilNameLookupList
            ComboLookup.LookupPupil(cbxPupil, m_dtoPupilNameLookupList)
            m_DisplayMode = DisplayMode.NewMode
        End If


        Using oPupilTuitionCredit As New PupilTuitionCredit(CoreV4.Common.ConnectionKey)

            ' Loads the saved values and disables every input except nupDuration, which is the
            ' only field UpdateOK writes back for an existing record.
            If Not editPupilTuitionCredit Is Nothing Then
                dtpDateCreated.Value = m_tblPupilTuitionCredit.DateCreated
                dtpDateCreated.Enabled = False
                cbxPupil.Value = m_tblPupilTuitionCredit.Pupil
                cbxPupil.Enabled = False
                cbxActivityRate.Value = m_tblPupilTuitionCredit.ActivityRate
                cbxActivityRate.Enabled = False
                nupDuration.Value = CType(m_tblPupilTuitionCredit.Duration, Decimal)
                cbxBillingType.Value = m_tblPupilTuitionCredit.BillingType
                cbxBillingType.Enabled = False
                cbxFunding.Value = m_tblPupilTuitionCredit.Funding
                cbxFunding.Enabled = False
                cbxDepartment.Value = m_tblPupilTuitionCredit.Department
                cbxDepartment.Enabled = False
                cbxLedgerCode.Value = m_tblPupilTuitionCredit.LedgerCode
                cbxLedgerCode.Enabled = False
                optPaymentType.Value = m_tblPupilTuitionCredit.PaymentType
                optPaymentType.Enabled = False

                txtChequeNo.Text = m_tblPupilTuitionCredit.ChequeNo
                txtChequeNo.Enabled = False
                txtPaymentNotes.Text = m_tblPupilTuitionCredit.PaymentNotes
                txtPaymentNotes.Enabled = False
                txtTotalCost.Enabled = False
                txtTotalPaid.Value = m_tblPupilTuitionCredit.TotalPaid
                txtTotalPaid.Enabled = False
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Selects the ledger code that is linked to the currently chosen activity rate.
    ''' </summary>
    Public Sub SetLedgerCode()
        Using oLedgerCode As New LedgerCode(CoreV4.Common.ConnectionKey)
            cbxLedgerCode.Value = oLedgerCode.GetLedgerCodeByActivityRate(cbxActivityRate.Value).LedgerCodeId
        End Using
    End Sub

    Private Sub optPaymentType_ValueChanged(sender As Object, e As EventArgs) Handles optPaymentType.ValueChanged
        If optPaymentType.Value = PaymentType.Cheque Then
            txtChequeNo.Visible = True
        Else
            txtChequeNo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' TuitionCreditsChanged is raised before validation, so listeners hear it even when this
    ''' returns False. This returns False only when no activity rate is selected.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        RaiseEvent TuitionCreditsChanged()

        If cbxActivityRate.Value = Nothing Then
            CoreFunctions.ShowErrorMessage("Please create a Tuition Credit based Activity Rate before creating any Tuition Credits", "Pupil Tuition Credits")
            Return False
        End If

        If Not m_tblPupilTuitionCredit Is Nothing Then
            m_tblPupilTuitionCredit.Duration = nupDuration.Value
        Else
            Dim tblPupilTuitionCredit As New tblPupilTuitionCredit
            Dim payType As PaymentType = optPaymentType.Value

            With tblPupilTuitionCredit
                .Debtor = m_Debtor
                .Pupil = cbxPupil.Value
                .ActivityRate = cbxActivityRate.Value
                .Duration = nupDuration.Value
                .DateCreated = Date.Now
                .LedgerCode = cbxLedgerCode.Value
                ' Academic period year. With a start month of 9, a credit created in month 3 falls
                ' in the previous year, and one created in month 10 falls in the current year.
                .PeriodYear = IIf(Now.Month >= ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth, Now.Year, (Now.Year - 1))
                .BillingType = cbxBillingType.Value
                .Department = cbxDepartment.Value
                .Funding = cbxFunding.Value
                .PaymentNotes = IIf(txtPaymentNotes.Value Is Nothing, "", txtPaymentNotes.Value)
                .TotalPaid = txtTotalPaid.Value
                .PaymentType = optPaymentType.Value
                ' The cheque number is kept only for cheque payments. Any other type stores an
                ' empty string, even if the box still holds text.
                .ChequeNo = IIf(payType = PaymentType.Cheque, txtChequeNo.Text, "")
                ' This replaces the Date.Now assigned above, so the picker's date is the one that
                ' ends up on the record.
                .DateCreated = dtpDateCreated.Value
            End With

            ' The new record is handed to listeners, who are responsible for what happens to it
            ' next.
            RaiseEvent TuitionCreditRaised(tblPupilTuitionCredit)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Prices the duration, in minutes, at the charge per hour. The result goes to txtTotalCost as
    ''' currency text.
    ''' </summary>
    Private Sub Calculate()
        Dim RateTopUp, TotalCost As Decimal
        RateTopUp = 0
        Dim tblActivityRate As tblActivityRate
        Using oActivityRate As New ActivityRate(CoreV4.Common.ConnectionKey)
            tblActivityRate = oActivityRate.GetActivityRate(cbxActivityRate.Value)
        End Using
        If Not tblActivityRate Is Nothing Then
            ' Keeps charges for the selected funding that took effect on or before the creation
            ' date, and takes the most recent one.
            Dim tblActivityRateCharge As tblActivityRateCharge = (From o As tblActivityRateCharge In tblActivityRate.tblActivityRateCharges Where o.Funding = cbxFunding.Value AndAlso DirectCast(o, tblActivityRateCharge).EffectiveDate <= dtpDateCreated.Value Order By o.EffectiveDate Descending).FirstOrDefault
            ' If no charge matches, RateTopUp stays 0 and the total shows as zero.
            If Not tblActivityRateCharge Is Nothing Then RateTopUp = tblActivityRateCharge.Band1Charge

            ' For example, a Band1Charge of 30 with a duration of 90 gives 30 × 1.5 = 45.
            TotalCost = RateTopUp * (nupDuration.Value / 60)
            If TotalCost < 0 Then TotalCost = 0  ' Avoid showing negative Price
            txtTotalCost.Text = Format(TotalCost, "Currency")
        Else
            txtTotalCost.Text = Format(0, "Currency")
        End If
    End Sub

    ''' <summary>
    ''' Only a new credit is recalculated. Changing the duration of an existing credit leaves the
    ''' displayed total unchanged.
    ''' </summary>
    Private Sub nupDuration_ValueChanged(sender As Object, e As EventArgs) Handles nupDuration.ValueChanged
        If m_DisplayMode = DisplayMode.NewMode Then
            Calculate()
        End If
    End Sub

    Private Sub cbxFunding_ValueChanged(sender As Object, e As EventArgs) Handles cbxFunding.ValueChanged
        ' Recalculates only when the typed or selected value is an actual list entry.
        If cbxFunding.IsItemInList = True Then
            Calculate()
        End If
    End Sub

    Private Sub cbxActivityRate_ValueChanged(sender As Object, e As EventArgs) Handles cbxActivityRate.ValueChanged
        ' A valid activity rate change reprices the credit and also reselects its ledger code,
        ' replacing any manual ledger choice.
        If cbxActivityRate.IsItemInList = True Then
            Calculate()
            SetLedgerCode()
        End If
    End Sub
End Class
