Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for subsidies: the subsidies taken off charges, as a percentage or a value.
''' </summary>
Public Class frmSubsidy

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Subsidy"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        cboSubsidyType.Items.Add("P", "Percentage Subsidy")
        cboSubsidyType.Items.Add("V", "Value Subsidy")

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{SubsidyDsc}", "Subsidies", Common.PluginDefinition.GetCommunicationInfo("tblSubsidy"))

        'Wire up Modified event handler
        AddHandler txtSubsidyDsc.TextChanged, AddressOf FormDataChanged
        AddHandler cboSubsidyType.ValueChanged, AddressOf FormDataChanged
        AddHandler curSubsidyValue.ValueChanged, AddressOf FormDataChanged
        AddHandler txtSubsidyApplied.TextChanged, AddressOf FormDataChanged
        AddHandler numNoOfTerms.ValueChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtSubsidyDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblSubsidy As tblSubsidy
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new subsidy; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtSubsidyDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank subsidy.
            tblSubsidy = New tblSubsidy
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Subsidy(Common.ConnectionKey)
                    tblSubsidy = proxy.GetSubsidy(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Subsidy")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblSubsidy Is Nothing Then
            tblSubsidy = New tblSubsidy
            Me.Exists = False
        End If

        ID = tblSubsidy.Subsidy

        Me.RecordCardDTO = tblSubsidy

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New Subsidy(Common.ConnectionKey)
            Return proxy.ValidateSubsidy(tblSubsidy)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblSubsidy.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoSubsidyLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoSubsidyLookup)
                Else
                    tmpLookup = New dtoSubsidyLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblSubsidy.Subsidy
                tmpLookup.SubsidyDsc = tblSubsidy.SubsidyDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Subsidy(Common.ConnectionKey)
                proxy.UpdateSubsidy(UpdateContext, tblSubsidy)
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
        txtSubsidyDsc.Text = tblSubsidy.SubsidyDsc
        cboSubsidyType.Value = tblSubsidy.SubsidyType
        curSubsidyValue.Value = tblSubsidy.SubsidyValue
        txtSubsidyApplied.Text = tblSubsidy.SubsidyApplied
        numNoOfTerms.Value = tblSubsidy.NoOfTerms

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Subsidy properties.
        tblSubsidy.SubsidyDsc = txtSubsidyDsc.Text
        tblSubsidy.SubsidyType = CStr(cboSubsidyType.Value)
        tblSubsidy.SubsidyValue = curSubsidyValue.Value
        tblSubsidy.SubsidyApplied = txtSubsidyApplied.Text
        tblSubsidy.NoOfTerms = CByte(numNoOfTerms.Value)
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
