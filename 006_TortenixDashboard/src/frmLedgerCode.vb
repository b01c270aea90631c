Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for ledger codes: the nominal ledger codes that charges are posted to.
''' </summary>
Public Class frmLedgerCode

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "LedgerCode"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{LedgerCodeDsc}", "Ledger Codes", Common.PluginDefinition.GetCommunicationInfo("tblLedgerCode"))

        'Wire up Modified event handler
        AddHandler txtLedgerCodeDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtLedgerCodeShortDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtExternalSyncCode.TextChanged, AddressOf FormDataChanged
        AddHandler chkRequiresFinanceSync.CheckedChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtLedgerCodeDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblLedgerCode As tblLedgerCode
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new ledger code; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtLedgerCodeDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank ledger code.
            tblLedgerCode = New tblLedgerCode
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New LedgerCode(Common.ConnectionKey)
                    tblLedgerCode = proxy.GetLedgerCode(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Ledger Code")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblLedgerCode Is Nothing Then
            tblLedgerCode = New tblLedgerCode
            Me.Exists = False
        End If

        ID = tblLedgerCode.LedgerCodeId

        Me.RecordCardDTO = tblLedgerCode

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New LedgerCode(Common.ConnectionKey)
            Return proxy.ValidateLedgerCode(tblLedgerCode)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblLedgerCode.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoLedgerCodeLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoLedgerCodeLookup)
                Else
                    tmpLookup = New dtoLedgerCodeLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblLedgerCode.LedgerCodeId
                tmpLookup.LedgerCodeShortDsc = tblLedgerCode.LedgerCodeShortDsc
                tmpLookup.LedgerCodeDsc = tblLedgerCode.LedgerCodeDsc
                tmpLookup.ExternalSyncCode = tblLedgerCode.ExternalSyncCode

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New LedgerCode(Common.ConnectionKey)
                proxy.UpdateLedgerCode(UpdateContext, tblLedgerCode)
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
        txtLedgerCodeDsc.Text = tblLedgerCode.LedgerCodeDsc
        txtLedgerCodeShortDsc.Text = tblLedgerCode.LedgerCodeShortDsc
        txtExternalSyncCode.Text = tblLedgerCode.ExternalSyncCode
        chkRequiresFinanceSync.Checked = tblLedgerCode.RequiresFinanceSync

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Ledger Code properties.
        tblLedgerCode.LedgerCodeDsc = txtLedgerCodeDsc.Text
        tblLedgerCode.LedgerCodeShortDsc = txtLedgerCodeShortDsc.Text
        tblLedgerCode.ExternalSyncCode = txtExternalSyncCode.Text
        tblLedgerCode.RequiresFinanceSync = chkRequiresFinanceSync.Checked
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
