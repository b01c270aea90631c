Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for vat codes: the VAT codes and their rates.
''' </summary>
Public Class frmVATCode

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "VATCode"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{VATCodeDsc}", "VAT Codes", Common.PluginDefinition.GetCommunicationInfo("tblVATCode"))

        'Wire up Modified event handler
        AddHandler txtVATCodeDsc.TextChanged, AddressOf FormDataChanged
        AddHandler numVATRate.ValueChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtVATCodeDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblVATCode As tblVATCode
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new vat code; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtVATCodeDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank vat code.
            tblVATCode = New tblVATCode
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New VATCode(Common.ConnectionKey)
                    tblVATCode = proxy.GetVATCode(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "VAT Code")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblVATCode Is Nothing Then
            tblVATCode = New tblVATCode
            Me.Exists = False
        End If

        ID = tblVATCode.VATCode

        Me.RecordCardDTO = tblVATCode

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New VATCode(Common.ConnectionKey)
            Return proxy.ValidateVATCode(tblVATCode)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblVATCode.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoVatCodeLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoVatCodeLookup)
                Else
                    tmpLookup = New dtoVatCodeLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblVATCode.VATCode
                tmpLookup.VatCodeDsc = tblVATCode.VATCodeDsc
                tmpLookup.VatRate = tblVATCode.VATRate

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New VATCode(Common.ConnectionKey)
                proxy.UpdateVATCode(UpdateContext, tblVATCode)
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
        txtVATCodeDsc.Text = tblVATCode.VATCodeDsc
        numVATRate.Value = tblVATCode.VATRate

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign VAT Code properties.
        tblVATCode.VATCodeDsc = txtVATCodeDsc.Text
        tblVATCode.VATRate = CSng(numVATRate.Value)
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
