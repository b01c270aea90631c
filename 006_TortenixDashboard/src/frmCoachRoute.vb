Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for coach routes: the coach routes, their charge and ledger code.
''' </summary>
Public Class frmCoachRoute

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CoachRoute"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Fill the lookups.
        ComboLookup.LookupActivityRate(cbxActivityRate, "", True)
        ComboLookup.LookupLedgerCode(cbxLedgerCodeID)

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{CoachRouteDsc}", "Coach Routes", Common.PluginDefinition.GetCommunicationInfo("tblCoachRoute"))

        'Wire up Modified event handler
        AddHandler txtCoachRouteDsc.TextChanged, AddressOf FormDataChanged
        AddHandler cbxActivityRate.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxLedgerCodeID.ValueChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtCoachRouteDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblCoachRoute As tblCoachRoute
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new coach route; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtCoachRouteDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank coach route.
            tblCoachRoute = New tblCoachRoute
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New CoachRoute(Common.ConnectionKey)
                    tblCoachRoute = proxy.GetCoachRoute(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Coach Route")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblCoachRoute Is Nothing Then
            tblCoachRoute = New tblCoachRoute
            Me.Exists = False
        End If

        ID = tblCoachRoute.CoachRoute

        Me.RecordCardDTO = tblCoachRoute

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New CoachRoute(Common.ConnectionKey)
            Return proxy.ValidateCoachRoute(tblCoachRoute)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblCoachRoute.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoCoachRouteLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoCoachRouteLookup)
                Else
                    tmpLookup = New dtoCoachRouteLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblCoachRoute.CoachRoute
                tmpLookup.CoachRouteDsc = tblCoachRoute.CoachRouteDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New CoachRoute(Common.ConnectionKey)
                proxy.UpdateCoachRoute(UpdateContext, tblCoachRoute)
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
        txtCoachRouteDsc.Text = tblCoachRoute.CoachRouteDsc
        cbxActivityRate.Value = tblCoachRoute.ActivityRate
        cbxLedgerCodeID.Value = tblCoachRoute.LedgerCodeID

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Coach Route properties.
        tblCoachRoute.CoachRouteDsc = txtCoachRouteDsc.Text
        If cbxActivityRate.Value Is Nothing OrElse Not TypeOf cbxActivityRate.Value Is Guid Then
            tblCoachRoute.ActivityRate = Nothing
        Else
            tblCoachRoute.ActivityRate = DirectCast(cbxActivityRate.Value, Guid)
        End If
        If TypeOf cbxLedgerCodeID.Value Is Guid Then tblCoachRoute.LedgerCodeID = DirectCast(cbxLedgerCodeID.Value, Guid)
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
