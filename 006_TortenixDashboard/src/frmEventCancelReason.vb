Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for event cancel reasons: the reasons an event booking is cancelled.
''' </summary>
Public Class frmEventCancelReason

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EventCancelReason"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{ReasonDsc}", "Event Cancel Reasons", Common.PluginDefinition.GetCommunicationInfo("tblEventCancelReason"))

        'Wire up Modified event handler
        AddHandler txtReasonDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtReasonDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblEventCancelReason As tblEventCancelReason
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new event cancel reason; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtReasonDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank event cancel reason.
            tblEventCancelReason = New tblEventCancelReason
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Events(Common.ConnectionKey)
                    tblEventCancelReason = proxy.GetEventCancelReason(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Event Cancel Reason")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblEventCancelReason Is Nothing Then
            tblEventCancelReason = New tblEventCancelReason
            Me.Exists = False
        End If

        ID = tblEventCancelReason.EventCancelReasonID

        Me.RecordCardDTO = tblEventCancelReason

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        If tblEventCancelReason.ReasonDsc = "" Then
            Return "Please enter the Event Cancel Reason description"
        End If
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblEventCancelReason.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoEventCancelReasonLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoEventCancelReasonLookup)
                Else
                    tmpLookup = New dtoEventCancelReasonLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblEventCancelReason.EventCancelReasonID
                tmpLookup.EventCancelReason = tblEventCancelReason.ReasonDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Events(Common.ConnectionKey)
                proxy.UpdateEventCancelReason(UpdateContext, tblEventCancelReason)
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
        txtReasonDsc.Text = tblEventCancelReason.ReasonDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Event Cancel Reason properties.
        tblEventCancelReason.ReasonDsc = txtReasonDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
