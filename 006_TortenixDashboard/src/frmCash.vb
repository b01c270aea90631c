Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for cash accounts: the cash accounts that receipts and payments are made into.
''' </summary>
Public Class frmCash

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Cash"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{CashName}", "Cash Accounts", Common.PluginDefinition.GetCommunicationInfo("tblCash"))

        'Wire up Modified event handler
        AddHandler txtCashName.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtCashName

    End Sub
#End Region

#Region "Local Variables"
    Dim tblCash As tblCash
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new cash account; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtCashName.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank cash account.
            tblCash = New tblCash
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Cash(Common.ConnectionKey)
                    tblCash = proxy.GetCash(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Cash Account")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblCash Is Nothing Then
            tblCash = New tblCash
            Me.Exists = False
        End If

        ID = tblCash.Cash

        Me.RecordCardDTO = tblCash

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New Cash(Common.ConnectionKey)
            Return proxy.ValidateCash(tblCash)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblCash.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoCashLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoCashLookup)
                Else
                    tmpLookup = New dtoCashLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblCash.Cash
                tmpLookup.CashName = tblCash.CashName

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Cash(Common.ConnectionKey)
                proxy.UpdateCash(UpdateContext, tblCash)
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
        txtCashName.Text = tblCash.CashName

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Cash Account properties.
        tblCash.CashName = txtCashName.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
