Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for invoice sets: the sets that invoices and credits are numbered and printed in.
''' </summary>
Public Class frmInvoiceSet

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InvoiceSet"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{InvoiceSetShortDsc}", "Invoice Sets", Common.PluginDefinition.GetCommunicationInfo("tblInvoiceSet"))

        'Wire up Modified event handler
        AddHandler txtInvoiceSetShortDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtInvoiceSetDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtInvoiceSetShortDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblInvoiceSet As tblInvoiceSet
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new invoice set; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtInvoiceSetShortDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank invoice set.
            tblInvoiceSet = New tblInvoiceSet
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New InvoiceSet(Common.ConnectionKey)
                    tblInvoiceSet = proxy.GetInvoiceSet(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Invoice Set")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblInvoiceSet Is Nothing Then
            tblInvoiceSet = New tblInvoiceSet
            Me.Exists = False
        End If

        ID = tblInvoiceSet.InvoiceSetId

        Me.RecordCardDTO = tblInvoiceSet

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New InvoiceSet(Common.ConnectionKey)
            Return proxy.ValidateInvoiceSet(tblInvoiceSet)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblInvoiceSet.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoInvoiceSetLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoInvoiceSetLookup)
                Else
                    tmpLookup = New dtoInvoiceSetLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblInvoiceSet.InvoiceSetId
                tmpLookup.InvoiceSetShortDsc = tblInvoiceSet.InvoiceSetShortDsc
                tmpLookup.RecordDsc = tblInvoiceSet.InvoiceSetDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New InvoiceSet(Common.ConnectionKey)
                proxy.UpdateInvoiceSet(UpdateContext, tblInvoiceSet)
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
        txtInvoiceSetShortDsc.Text = tblInvoiceSet.InvoiceSetShortDsc
        txtInvoiceSetDsc.Text = tblInvoiceSet.InvoiceSetDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Invoice Set properties.
        tblInvoiceSet.InvoiceSetShortDsc = txtInvoiceSetShortDsc.Text
        tblInvoiceSet.InvoiceSetDsc = txtInvoiceSetDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
