Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for business types: the kinds of business a CRM account can be.
''' </summary>
Public Class frmBusinessType

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "BusinessType"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{BusinessTypeDsc}", "Business Types", Common.PluginDefinition.GetCommunicationInfo("tblBusinessType"))

        'Wire up Modified event handler
        AddHandler txtBusinessTypeDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtBusinessTypeDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblBusinessType As tblBusinessType
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new business type; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtBusinessTypeDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank business type.
            tblBusinessType = New tblBusinessType
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New BusinessType(Common.ConnectionKey)
                    tblBusinessType = proxy.GetBusinessType(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Business Type")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblBusinessType Is Nothing Then
            tblBusinessType = New tblBusinessType
            Me.Exists = False
        End If

        ID = tblBusinessType.BusinessType

        Me.RecordCardDTO = tblBusinessType

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        If tblBusinessType.BusinessTypeDsc = "" Then
            Return "Please enter the Business Type description"
        End If
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblBusinessType.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoBusinessTypeLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoBusinessTypeLookup)
                Else
                    tmpLookup = New dtoBusinessTypeLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblBusinessType.BusinessType
                tmpLookup.BusinessTypeDsc = tblBusinessType.BusinessTypeDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New BusinessType(Common.ConnectionKey)
                proxy.UpdateBusinessType(UpdateContext, tblBusinessType)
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
        txtBusinessTypeDsc.Text = tblBusinessType.BusinessTypeDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Business Type properties.
        tblBusinessType.BusinessTypeDsc = txtBusinessTypeDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
