Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for event levels: the levels events are held at.
''' </summary>
Public Class frmEventLevel

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EventLevel"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{EventLevelDsc}", "Event Levels", Common.PluginDefinition.GetCommunicationInfo("tblEventLevel"))

        'Wire up Modified event handler
        AddHandler txtEventLevelDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtEventLevelDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblEventLevel As tblEventLevel
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new event level; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtEventLevelDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank event level.
            tblEventLevel = New tblEventLevel
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Events(Common.ConnectionKey)
                    tblEventLevel = proxy.GetEventLevel(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Event Level")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblEventLevel Is Nothing Then
            tblEventLevel = New tblEventLevel
            Me.Exists = False
        End If

        ID = tblEventLevel.EventLevel

        Me.RecordCardDTO = tblEventLevel

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        If tblEventLevel.EventLevelDsc = "" Then
            Return "Please enter the Event Level description"
        End If
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblEventLevel.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoEventLevelLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoEventLevelLookup)
                Else
                    tmpLookup = New dtoEventLevelLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblEventLevel.EventLevel
                tmpLookup.EventLevel = tblEventLevel.EventLevelDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Events(Common.ConnectionKey)
                proxy.UpdateEventLevel(UpdateContext, tblEventLevel)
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
        txtEventLevelDsc.Text = tblEventLevel.EventLevelDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Event Level properties.
        tblEventLevel.EventLevelDsc = txtEventLevelDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
