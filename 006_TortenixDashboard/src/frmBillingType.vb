Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for billing types: how and when tuition of a provision type is billed.
''' </summary>
Public Class frmBillingType

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "BillingType"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Fill the lookups.
        ComboLookup.LookupProvisionType(cbxProvisionType)

        cboPeriodType.Items.Add("T", "Term Based")
        cboPeriodType.Items.Add("A", "Annual")
        cboPeriodType.Items.Add("U", "Adhoc")

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{BillingTypeDsc}", "Billing Types", Common.PluginDefinition.GetCommunicationInfo("tblBillingType"))

        'Wire up Modified event handler
        AddHandler txtBillingTypeDsc.TextChanged, AddressOf FormDataChanged
        AddHandler cboPeriodType.ValueChanged, AddressOf FormDataChanged
        AddHandler numNoOfSessions.ValueChanged, AddressOf FormDataChanged
        AddHandler numNoOfMonths.ValueChanged, AddressOf FormDataChanged
        AddHandler numNotifySessionNo.ValueChanged, AddressOf FormDataChanged
        AddHandler numInvoiceSessionNo.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxProvisionType.ValueChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtBillingTypeDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblBillingType As tblBillingType
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new billing type; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtBillingTypeDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank billing type.
            tblBillingType = New tblBillingType
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New BillingType(Common.ConnectionKey)
                    tblBillingType = proxy.GetBillingType(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Billing Type")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblBillingType Is Nothing Then
            tblBillingType = New tblBillingType
            Me.Exists = False
        End If

        ID = tblBillingType.BillingType

        Me.RecordCardDTO = tblBillingType

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New BillingType(Common.ConnectionKey)
            Return proxy.ValidateBillingType(tblBillingType)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblBillingType.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoBillingTypeLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoBillingTypeLookup)
                Else
                    tmpLookup = New dtoBillingTypeLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblBillingType.BillingType
                tmpLookup.BillingTypeDsc = tblBillingType.BillingTypeDsc
                tmpLookup.PeriodType = tblBillingType.PeriodType
                tmpLookup.ProvisionType = tblBillingType.ProvisionType

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New BillingType(Common.ConnectionKey)
                proxy.UpdateBillingType(UpdateContext, tblBillingType)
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
        txtBillingTypeDsc.Text = tblBillingType.BillingTypeDsc
        cboPeriodType.Value = tblBillingType.PeriodType
        numNoOfSessions.Value = tblBillingType.NoOfSessions
        numNoOfMonths.Value = tblBillingType.NoOfMonths
        numNotifySessionNo.Value = tblBillingType.NotifySessionNo
        numInvoiceSessionNo.Value = tblBillingType.InvoiceSessionNo
        cbxProvisionType.Value = tblBillingType.ProvisionType

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Billing Type properties.
        tblBillingType.BillingTypeDsc = txtBillingTypeDsc.Text
        tblBillingType.PeriodType = CStr(cboPeriodType.Value)
        tblBillingType.NoOfSessions = CInt(numNoOfSessions.Value)
        tblBillingType.NoOfMonths = CInt(numNoOfMonths.Value)
        tblBillingType.NotifySessionNo = CInt(numNotifySessionNo.Value)
        tblBillingType.InvoiceSessionNo = CInt(numInvoiceSessionNo.Value)
        If cbxProvisionType.Value Is Nothing OrElse Not TypeOf cbxProvisionType.Value Is Guid Then
            tblBillingType.ProvisionType = Nothing
        Else
            tblBillingType.ProvisionType = DirectCast(cbxProvisionType.Value, Guid)
        End If
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
