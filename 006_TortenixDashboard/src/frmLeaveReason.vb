Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for leave reasons: the reasons pupils leave.
''' </summary>
Public Class frmLeaveReason

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "LeaveReason"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{LeaveReasonDsc}", "Leave Reasons", Common.PluginDefinition.GetCommunicationInfo("tblLeaveReason"))

        'Wire up Modified event handler
        AddHandler txtLeaveReasonDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtLeaveReasonDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblLeaveReason As tblLeaveReason
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new leave reason; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtLeaveReasonDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank leave reason.
            tblLeaveReason = New tblLeaveReason
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New LeaveReason(Common.ConnectionKey)
                    tblLeaveReason = proxy.GetLeaveReason(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Leave Reason")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblLeaveReason Is Nothing Then
            tblLeaveReason = New tblLeaveReason
            Me.Exists = False
        End If

        ID = tblLeaveReason.LeaveReason

        Me.RecordCardDTO = tblLeaveReason

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New LeaveReason(Common.ConnectionKey)
            Return proxy.ValidateLeaveReason(tblLeaveReason)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblLeaveReason.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoLeaveReasonLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoLeaveReasonLookup)
                Else
                    tmpLookup = New dtoLeaveReasonLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblLeaveReason.LeaveReason
                tmpLookup.LeaveReasonDsc = tblLeaveReason.LeaveReasonDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New LeaveReason(Common.ConnectionKey)
                proxy.UpdateLeaveReason(UpdateContext, tblLeaveReason)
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
        txtLeaveReasonDsc.Text = tblLeaveReason.LeaveReasonDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Leave Reason properties.
        tblLeaveReason.LeaveReasonDsc = txtLeaveReasonDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
