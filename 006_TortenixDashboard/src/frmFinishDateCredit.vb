' Runs a modal dialog that asks whether to raise a credit when a finish date lands in a billing
' period that has already been invoiced. The caller picks one of four Display overloads by kind of
' billing period. Each overload records a one-letter finish type, stores the period, finish date
' and default amount, fills the form, then blocks in ShowDialog. UpdateData later uses that stored
' type to choose which of four events to raise, so the caller must handle the event that matches
' the overload it used.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.Interface
Imports Tortenix.Core

Public Class frmFinishDateCredit
    Inherits frmSingleBase

#Region "Events"

    ''' <summary>
    ''' Only this event also carries a tuition detail, and only finish type "T" raises it.
    ''' </summary>
    Public Event CreditCreated(ByVal CreditReason As Guid, ByVal CreditValue As Decimal, ByVal tblPupilBillingPeriod As tblPupilBillingPeriod, ByVal tblPupilTuitionDetail As tblPupilTuitionDetail, ByVal FinishDate As Date)
    Public Event GroupCreditCreated(ByVal CreditReason As Guid, ByVal CreditValue As Decimal, ByVal tblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod, ByVal FinishDate As Date)
    Public Event SubscriptionCreditCreated(ByVal CreditReason As Guid, ByVal CreditValue As Decimal, ByVal tblSubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod, ByVal FinishDate As Date)
    Public Event HireCreditCreated(ByVal CreditReason As Guid, ByVal CreditValue As Decimal, ByVal tblResourceHireLoanBillingPeriod As tblResourceHireLoanBillingPeriod, ByVal FinishDate As Date)

#End Region

#Region "Locals"

    Private m_tblContact As tblContact
    Private m_BillingPeriodDsc As String
    ''' <summary>
    ''' Each Display call sets just the period field for its own type; the other three keep whatever
    ''' earlier calls left, which is why UpdateData reads only the field that matches m_FinishType.
    ''' </summary>
    Private m_tblPupilBillingPeriod As tblPupilBillingPeriod
    Private m_tblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod
    Private m_tblSubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod
    Private m_tblResourceHireLoanBillingPeriod As tblResourceHireLoanBillingPeriod
    Private m_tblPupilTuitionDetail As tblPupilTuitionDetail
    Private m_DefaultCreditAmount As Decimal
    Private m_FinishDate As Date
    ''' <summary>
    ''' Holds "T", "G", "R" or "S". Before any Display call it is the default Char Chr(0), and then
    ''' UpdateData matches no branch and raises nothing.
    ''' </summary>
    Private m_FinishType As Char

#End Region

#Region "Functions"

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Prospectus" 'No correct functionKey, cant be null
    End Sub

#End Region

#Region "Methods"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call ComboLookup.LookupCreditReason(cbxCreditReason)
    End Sub

    ''' <summary>
    ''' Every overload fills the fields before DisplayData and ShowDialog. ShowDialog blocks until
    ''' the dialog closes, and UpdateData reads these fields while it is open.
    ''' </summary>
    Public Overloads Sub Display(ByVal BillingPeriodDsc As String, ByVal tblPupilBillingPeriod As tblPupilBillingPeriod, ByVal tblPupilTuitionDetail As tblPupilTuitionDetail, ByVal FinishDate As Date, ByVal DefaultCreditAmount As Decimal)
        m_FinishType = "T"c
        m_BillingPeriodDsc = BillingPeriodDsc
        m_DefaultCreditAmount = DefaultCreditAmount
        m_tblPupilBillingPeriod = tblPupilBillingPeriod
        m_tblPupilTuitionDetail = tblPupilTuitionDetail
        m_FinishDate = FinishDate
        DisplayData()
        Call MyBase.ShowDialog()
    End Sub

    Public Overloads Sub Display(ByVal BillingPeriodDsc As String, ByVal tblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod, ByVal FinishDate As Date, ByVal DefaultCreditAmount As Decimal)
        m_FinishType = "G"c
        m_BillingPeriodDsc = BillingPeriodDsc
        m_DefaultCreditAmount = DefaultCreditAmount
        m_tblGroupMemberBillingPeriod = tblGroupMemberBillingPeriod
        m_FinishDate = FinishDate
        DisplayData()
        Call MyBase.ShowDialog()
    End Sub

    Public Overloads Sub Display(ByVal BillingPeriodDsc As String, ByVal tblResourceHireLoanBillingPeriod As tblResourceHireLoanBillingPeriod, ByVal FinishDate As Date, ByVal DefaultCreditAmount As Decimal)
        m_FinishType = "R"c
        m_BillingPeriodDsc = BillingPeriodDsc
        m_DefaultCreditAmount = DefaultCreditAmount
        m_tblResourceHireLoanBillingPeriod = tblResourceHireLoanBillingPeriod
        m_FinishDate = FinishDate
        DisplayData()
        Call MyBase.ShowDialog()
    End Sub

    Public Overloads Sub Display(ByVal BillingPeriodDsc As String, ByVal tblSubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod, ByVal FinishDate As Date, ByVal DefaultCreditAmount As Decimal)
        m_FinishType = "S"c
        m_BillingPeriodDsc = BillingPeriodDsc
        m_DefaultCreditAmount = DefaultCreditAmount
        m_tblSubscriptionMemberBillingPeriod = tblSubscriptionMemberBillingPeriod
        m_FinishDate = FinishDate
        DisplayData()
        Call MyBase.ShowDialog()
    End Sub

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Reloads the reasons, puts the value back to the default given to Display and clears
    ''' Modified. It always returns False.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean
        Call ComboLookup.LookupCreditReason(cbxCreditReason)
        txtCreditValue.Value = m_DefaultCreditAmount
        Modified = False
        Return False
    End Function

    ''' <summary>
    ''' Setting DialogResult to OK closes the modal dialog and returns control to the Display call
    ''' that opened it.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Modified = False
        Return True
    End Function

    Private Sub DisplayData()
        txtCreditValue.Value = m_DefaultCreditAmount
        lblCreateCredit.Text = String.Format("The finish date you have entered is for {0} that has been invoiced. Would you like to create a credit for this amount?", m_BillingPeriodDsc)
        ' Leaves the form flagged as modified straight after it is filled, before the user edits
        ' anything. ClearForm and UpdateOK set the flag back to False.
        Modified = True
    End Sub

    Public Overrides Sub UpdateData()
        ' With the option off, nothing is raised. For example, after the group overload sets "G",
        ' turning the option on makes this raise GroupCreditCreated with the chosen reason, the
        ' edited value, the group period and the finish date.
        If optCreateCredit.Value Then
            If m_FinishType = "T" Then
                RaiseEvent CreditCreated(cbxCreditReason.Value, txtCreditValue.Value, m_tblPupilBillingPeriod, m_tblPupilTuitionDetail, m_FinishDate)
            ElseIf m_FinishType = "G" Then
                RaiseEvent GroupCreditCreated(cbxCreditReason.Value, txtCreditValue.Value, m_tblGroupMemberBillingPeriod, m_FinishDate)
            ElseIf m_FinishType = "R" Then
                RaiseEvent HireCreditCreated(cbxCreditReason.Value, txtCreditValue.Value, m_tblResourceHireLoanBillingPeriod, m_FinishDate)
            ElseIf m_FinishType = "S" Then
                RaiseEvent SubscriptionCreditCreated(cbxCreditReason.Value, txtCreditValue.Value, m_tblSubscriptionMemberBillingPeriod, m_FinishDate)
            End If
        End If
    End Sub

#End Region

#Region "Base Form Functions"

    Private Sub frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
    End Sub

#End Region

#Region "Form Functions"

    Private Sub optCreateCredit_ValueChanged(sender As Object, e As EventArgs) Handles optCreateCredit.ValueChanged
        ' The credit details panel is visible only while the create-credit option is on.
        pnlCreditDetails.Visible = optCreateCredit.Value
    End Sub

#End Region
End Class
