Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for loans: the loan accounts.
''' </summary>
Public Class frmLoan

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Loan"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{LoanDsc}", "Loans", Common.PluginDefinition.GetCommunicationInfo("tblLoan"))

        'Wire up Modified event handler
        AddHandler txtLoanDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtLoanDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblLoan As tblLoan
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new loan; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtLoanDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank loan.
            tblLoan = New tblLoan
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Loan(Common.ConnectionKey)
                    tblLoan = proxy.GetLoan(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Loan")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblLoan Is Nothing Then
            tblLoan = New tblLoan
            Me.Exists = False
        End If

        ID = tblLoan.Loan

        Me.RecordCardDTO = tblLoan

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New Loan(Common.ConnectionKey)
            Return proxy.ValidateLoan(tblLoan)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblLoan.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoLoanLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoLoanLookup)
                Else
                    tmpLookup = New dtoLoanLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblLoan.Loan
                tmpLookup.LoanDsc = tblLoan.LoanDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Loan(Common.ConnectionKey)
                proxy.UpdateLoan(UpdateContext, tblLoan)
            End Using

            Modified = False

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Modified is cleared after filling because setting the controls raises their change
    ''' events, which set it.
    ''' </summary>
    Private Sub DisplayData()

        'Fill control values.
        txtLoanDsc.Text = tblLoan.LoanDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Loan properties.
        tblLoan.LoanDsc = txtLoanDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
