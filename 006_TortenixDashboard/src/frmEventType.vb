Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for event types: the kinds of event.
''' </summary>
Public Class frmEventType

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EventType"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{EventTypeDsc}", "Event Types", Common.PluginDefinition.GetCommunicationInfo("tblEventType"))

        'Wire up Modified event handler
        AddHandler txtEventTypeDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtEventTypeDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblEventType As tblEventType
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new event type; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtEventTypeDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank event type.
            tblEventType = New tblEventType
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Events(Common.ConnectionKey)
                    tblEventType = proxy.GetEventType(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Event Type")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblEventType Is Nothing Then
            tblEventType = New tblEventType
            Me.Exists = False
        End If

        ID = tblEventType.EventType

        Me.RecordCardDTO = tblEventType

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        If tblEventType.EventTypeDsc = "" Then
            Return "Please enter the Event Type description"
        End If
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblEventType.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoEventTypeLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoEventTypeLookup)
                Else
                    tmpLookup = New dtoEventTypeLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblEventType.EventType
                tmpLookup.EventType = tblEventType.EventTypeDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Events(Common.ConnectionKey)
                proxy.UpdateEventType(UpdateContext, tblEventType)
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
        txtEventTypeDsc.Text = tblEventType.EventTypeDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Event Type properties.
        tblEventType.EventTypeDsc = txtEventTypeDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
