Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for event periods: the periods events are held in.
''' </summary>
Public Class frmEventPeriod

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EventPeriod"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{EventPeriodDsc}", "Event Periods", Common.PluginDefinition.GetCommunicationInfo("tblEventPeriod"))

        'Wire up Modified event handler
        AddHandler txtEventPeriodDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtEventPeriodDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblEventPeriod As tblEventPeriod
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new event period; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtEventPeriodDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank event period.
            tblEventPeriod = New tblEventPeriod
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Events(Common.ConnectionKey)
                    tblEventPeriod = proxy.GetEventPeriod(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Event Period")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblEventPeriod Is Nothing Then
            tblEventPeriod = New tblEventPeriod
            Me.Exists = False
        End If

        ID = tblEventPeriod.EventPeriod

        Me.RecordCardDTO = tblEventPeriod

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        If tblEventPeriod.EventPeriodDsc = "" Then
            Return "Please enter the Event Period description"
        End If
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblEventPeriod.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoEventPeriodLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoEventPeriodLookup)
                Else
                    tmpLookup = New dtoEventPeriodLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblEventPeriod.EventPeriod
                tmpLookup.PeriodDsc = tblEventPeriod.EventPeriodDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Events(Common.ConnectionKey)
                proxy.UpdateEventPeriod(UpdateContext, tblEventPeriod)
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
        txtEventPeriodDsc.Text = tblEventPeriod.EventPeriodDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Event Period properties.
        tblEventPeriod.EventPeriodDsc = txtEventPeriodDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
