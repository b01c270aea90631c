' A form that collects a date, payment types, a paying-in slip number and a user filter, checks
' them, and passes them to Payslip.AllocateBankPayinginSlip. Its overrides supply the function
' key, the validation and allocation step, a readable summary of the chosen options, and closing
' the form on success.
Imports Tortenix.Models
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common

Public Class frmAllocateBankPayingInSlip
    Inherits Tortenix.Dashboard.frmProcessBase

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "AllocateSlip"
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Only a True result shows the message and closes the form; on False the form stays open with
    ''' its inputs kept.
    ''' </summary>
    Public Overrides Sub ProcessComplete(result As Boolean)

        If result Then

            CoreFunctions.ShowMessage("Allocation Complete - Close Form", "Paying in slip number allocation")
            MyBase.Close()

        End If

    End Sub

    Private Sub frm_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' Set up all aspects of user interface.
        InitialiseFunction()

    End Sub

    ''' <summary>
    ''' The payment-type check runs first, so if both inputs are missing only that message appears;
    ''' either failure returns False before any Payslip is created.
    ''' </summary>
    Public Overrides Function StartProcess() As Boolean

        If chkCash.Checked = False And chkCheque.Checked = False And chkOther.Checked = False Then

            CoreFunctions.ShowErrorMessage("Please choose a Payment Type to be Allocated", "Payment Type Check")

            Return False

        ElseIf txtPaySlipNo.Text = "" Then

            CoreFunctions.ShowErrorMessage("Please enter the Paying in slip Number", "Payslip No Check")

            Return False

        End If

        Using ps As New Payslip(ConnectionKey)

            ' Each tick box becomes "Y" or "N"; for example, ticking Cash and Other sends "Y",
            ' "N", "Y". The Date calls drop the time of day.
            ps.AllocateBankPayinginSlip(UpdateContext, dtpToDate.Value.Date, IIf(chkCash.Checked, "Y", "N"), IIf(chkCheque.Checked, "Y", "N"), _
                                        IIf(chkOther.Checked, "Y", "N"), txtPaySlipNo.Text, Now.Date, txtuser.Text)

        End Using

        Return True

    End Function

    ''' <summary>
    ''' Uses the same Y/N encoding as the allocation call, so the summary matches what is sent.
    ''' </summary>
    Public Overrides Sub GetProcessOptions(ByRef Options As System.Collections.Generic.List(Of String))
        With Options

            .Add(String.Format("Allocate until {0}", Format(Me.dtpToDate.Value, "dd-MM-yyyy")))
            .Add(String.Format("Cash? {0}", IIf(Me.chkCash.Checked, "Y", "N")))
            .Add(String.Format("Cheque? {0}", IIf(Me.chkCheque.Checked, "Y", "N")))
            .Add(String.Format("Other? {0}", IIf(Me.chkOther.Checked, "Y", "N")))
            .Add(String.Format("PayslipNo : {0}", Me.txtPaySlipNo.Text))
            .Add(String.Format("User : {0}", Me.txtuser.Text))

        End With

    End Sub

    ''' <summary>
    ''' This one handler runs for all three buttons. All users empties and hides txtuser, current
    ''' user fills and hides it, and specified user fills it and leaves it visible.
    ''' </summary>
    Private Sub rdoUsers_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSpecifiedUser.CheckedChanged, rdoCurrentUser.CheckedChanged, rdoAllUsers.CheckedChanged
        If rdoAllUsers.Checked Then
            txtuser.Text = ""
            txtuser.Visible = False
        ElseIf rdoCurrentUser.Checked Then
            txtuser.Value = CurrenttblUser.DomainLoginID
            txtuser.Visible = False
        Else
            txtuser.Value = CurrenttblUser.DomainLoginID
            txtuser.Visible = True
        End If
    End Sub
End Class
