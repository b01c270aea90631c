Imports Tortenix.CoreV4
Imports Tortenix.DataObject

''' <summary>
''' Lets the user pick which of a pupil's current hires goes with a lesson. The chosen hire's ID
''' is returned, or Nothing when none is picked.
''' </summary>
Public Class frmAllocatePupilResourceHire
    Inherits frmConfirmBase

    Private m_HireID As Guid?

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "AllocatePupilResourceHire"
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shows the pupil's current hires modally and returns the ID of the one picked.
    ''' </summary>
    Public Function Display(ByVal PupilID As Guid, ByVal StartDate As Date, ByVal PupilName As String, ByVal ActivityPlanDsc As String) As Guid?
        lblPupil.Text = PupilName
        lblActivityPlan.Text = String.Format("{0} starting {1}", ActivityPlanDsc, StartDate.ToShortDateString)
        Using oResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)
            dgHires.DataSource = oResourceHireLoan.GetResourceHireLoanSummaryByContact(PupilID, True, False).Where(Function(O) O.IsHire).ToList
        End Using
        m_HireID = Nothing
        ShowDialog()
        Return m_HireID
    End Function

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Modified is never set on this form, so closing it without Confirm returns Nothing.
    ''' </summary>
    Public Overrides Sub Confirm()
        If dgHires.ActiveRow IsNot Nothing Then
            m_HireID = CType(dgHires.ActiveRow.ListObject, dtoResourceHireLoan).HireID
        End If
        MyBase.Confirm()
        Me.Close()
    End Sub

End Class
