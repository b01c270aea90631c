Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for areas: the areas (and wards) that schools, centres, groups and teachers belong to.
''' </summary>
Public Class frmArea

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Area"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{AreaDsc}", "Areas", Common.PluginDefinition.GetCommunicationInfo("tblArea"))

        'Wire up Modified event handler
        AddHandler txtAreaDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtAreaDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblArea As tblArea
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new area; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtAreaDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank area.
            tblArea = New tblArea
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Area(Common.ConnectionKey)
                    tblArea = proxy.GetArea(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Area")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblArea Is Nothing Then
            tblArea = New tblArea
            Me.Exists = False
        End If

        ID = tblArea.Area

        Me.RecordCardDTO = tblArea

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New Area(Common.ConnectionKey)
            Return proxy.ValidateArea(tblArea)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblArea.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoAreaLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoAreaLookup)
                Else
                    tmpLookup = New dtoAreaLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblArea.Area
                tmpLookup.AreaDsc = tblArea.AreaDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Area(Common.ConnectionKey)
                proxy.UpdateArea(UpdateContext, tblArea)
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
        txtAreaDsc.Text = tblArea.AreaDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Area properties.
        tblArea.AreaDsc = txtAreaDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
