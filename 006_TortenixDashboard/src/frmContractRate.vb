Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for contract rates: the rates that school contracts are charged at.
''' </summary>
Public Class frmContractRate

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ContractRate"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{ContractRateDsc}", "Contract Rates", Common.PluginDefinition.GetCommunicationInfo("tblContractRate"))

        'Wire up Modified event handler
        AddHandler txtContractRateDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtContractRateDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblContractRate As tblContractRate
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new contract rate; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtContractRateDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank contract rate.
            tblContractRate = New tblContractRate
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New ContractRate(Common.ConnectionKey)
                    tblContractRate = proxy.GetContractRate(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Contract Rate")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblContractRate Is Nothing Then
            tblContractRate = New tblContractRate
            Me.Exists = False
        End If

        ID = tblContractRate.ContractRate

        Me.RecordCardDTO = tblContractRate

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        If tblContractRate.ContractRateDsc = "" Then
            Return "Please enter the Contract Rate description"
        End If
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblContractRate.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoContractRateLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoContractRateLookup)
                Else
                    tmpLookup = New dtoContractRateLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblContractRate.ContractRate
                tmpLookup.ContractRateDsc = tblContractRate.ContractRateDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New ContractRate(Common.ConnectionKey)
                proxy.UpdateContractRate(UpdateContext, tblContractRate)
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
        txtContractRateDsc.Text = tblContractRate.ContractRateDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Contract Rate properties.
        tblContractRate.ContractRateDsc = txtContractRateDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
