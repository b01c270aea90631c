Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for credit reasons: the reasons given for credit notes.
''' </summary>
Public Class frmCreditReason

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CreditReason"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{CreditReasonDsc}", "Credit Reasons", Common.PluginDefinition.GetCommunicationInfo("tblCreditReason"))

        'Wire up Modified event handler
        AddHandler txtCreditReasonDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtCreditReasonDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblCreditReason As tblCreditReason
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new credit reason; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtCreditReasonDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank credit reason.
            tblCreditReason = New tblCreditReason
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New CreditReason(Common.ConnectionKey)
                    tblCreditReason = proxy.GetCreditReason(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Credit Reason")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblCreditReason Is Nothing Then
            tblCreditReason = New tblCreditReason
            Me.Exists = False
        End If

        ID = tblCreditReason.CreditReason

        Me.RecordCardDTO = tblCreditReason

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New CreditReason(Common.ConnectionKey)
            Return proxy.ValidateCreditReason(tblCreditReason)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblCreditReason.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoCreditReasonLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoCreditReasonLookup)
                Else
                    tmpLookup = New dtoCreditReasonLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblCreditReason.CreditReason
                tmpLookup.CreditReasonDsc = tblCreditReason.CreditReasonDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New CreditReason(Common.ConnectionKey)
                proxy.UpdateCreditReason(UpdateContext, tblCreditReason)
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
        txtCreditReasonDsc.Text = tblCreditReason.CreditReasonDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Credit Reason properties.
        tblCreditReason.CreditReasonDsc = txtCreditReasonDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
