Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for event interest sources: where applicants heard of an event.
''' </summary>
Public Class frmEventInterestSource

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EventInterestSource"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{EventInterestSourceDsc}", "Event Interest Sources", Common.PluginDefinition.GetCommunicationInfo("tblEventInterestSource"))

        'Wire up Modified event handler
        AddHandler txtEventInterestSourceDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtEventInterestSourceDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblEventInterestSource As tblEventInterestSource
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new event interest source; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtEventInterestSourceDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank event interest source.
            tblEventInterestSource = New tblEventInterestSource
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Events(Common.ConnectionKey)
                    tblEventInterestSource = proxy.GetEventInterestSource(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Event Interest Source")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblEventInterestSource Is Nothing Then
            tblEventInterestSource = New tblEventInterestSource
            Me.Exists = False
        End If

        ID = tblEventInterestSource.EventInterestSource

        Me.RecordCardDTO = tblEventInterestSource

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        If tblEventInterestSource.EventInterestSourceDsc = "" Then
            Return "Please enter the Event Interest Source description"
        End If
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblEventInterestSource.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoEventInterestSourceLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoEventInterestSourceLookup)
                Else
                    tmpLookup = New dtoEventInterestSourceLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblEventInterestSource.EventInterestSource
                tmpLookup.EventInterestSourceDsc = tblEventInterestSource.EventInterestSourceDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Events(Common.ConnectionKey)
                proxy.UpdateEventInterestSource(UpdateContext, tblEventInterestSource)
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
        txtEventInterestSourceDsc.Text = tblEventInterestSource.EventInterestSourceDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Event Interest Source properties.
        tblEventInterestSource.EventInterestSourceDsc = txtEventInterestSourceDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
