Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for prospectuses: the prospectuses that centres publish.
''' </summary>
Public Class frmLiveProspectus

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Prospectus"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{ProspectusDsc}", "Prospectuses", Common.PluginDefinition.GetCommunicationInfo("tblLiveProspectus"))

        'Wire up Modified event handler
        AddHandler txtProspectusDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtProspectusDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblLiveProspectu As tblLiveProspectu
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new prospectus; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtProspectusDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank prospectus.
            tblLiveProspectu = New tblLiveProspectu
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New LiveProspectus(Common.ConnectionKey)
                    tblLiveProspectu = proxy.GetProspectu(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Prospectus")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblLiveProspectu Is Nothing Then
            tblLiveProspectu = New tblLiveProspectu
            Me.Exists = False
        End If

        ID = tblLiveProspectu.ProspectusID

        Me.RecordCardDTO = tblLiveProspectu

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New LiveProspectus(Common.ConnectionKey)
            Return proxy.ValidateProspectus(tblLiveProspectu)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblLiveProspectu.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoProspectusLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoProspectusLookup)
                Else
                    tmpLookup = New dtoProspectusLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblLiveProspectu.ProspectusID
                tmpLookup.ProspectusDsc = tblLiveProspectu.ProspectusDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New LiveProspectus(Common.ConnectionKey)
                proxy.UpdateProspectu(UpdateContext, tblLiveProspectu)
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
        txtProspectusDsc.Text = tblLiveProspectu.ProspectusDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Prospectus properties.
        tblLiveProspectu.ProspectusDsc = txtProspectusDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
