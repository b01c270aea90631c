Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for committee member types: the roles a member holds on a committee.
''' </summary>
Public Class frmCommitteeMemberType

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CommitteeMemberType"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{CommitteeMemberTypeDsc}", "Committee Member Types", Common.PluginDefinition.GetCommunicationInfo("tblCommitteeMemberType"))

        'Wire up Modified event handler
        AddHandler txtCommitteeMemberTypeDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtCommitteeMemberTypeDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblCommitteeMemberType As tblCommitteeMemberType
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new committee member type; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtCommitteeMemberTypeDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank committee member type.
            tblCommitteeMemberType = New tblCommitteeMemberType
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Committee(Common.ConnectionKey)
                    tblCommitteeMemberType = proxy.GetCommitteeMemberType(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Committee Member Type")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblCommitteeMemberType Is Nothing Then
            tblCommitteeMemberType = New tblCommitteeMemberType
            Me.Exists = False
        End If

        ID = tblCommitteeMemberType.CommitteeMemberTypeID

        Me.RecordCardDTO = tblCommitteeMemberType

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        If tblCommitteeMemberType.CommitteeMemberTypeDsc = "" Then
            Return "Please enter the Committee Member Type description"
        End If
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblCommitteeMemberType.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoCommitteeMemberTypeLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoCommitteeMemberTypeLookup)
                Else
                    tmpLookup = New dtoCommitteeMemberTypeLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblCommitteeMemberType.CommitteeMemberTypeID
                tmpLookup.CommitteeMemberTypeDsc = tblCommitteeMemberType.CommitteeMemberTypeDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Committee(Common.ConnectionKey)
                proxy.UpdateCommitteeMemberType(UpdateContext, tblCommitteeMemberType)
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
        txtCommitteeMemberTypeDsc.Text = tblCommitteeMemberType.CommitteeMemberTypeDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Committee Member Type properties.
        tblCommitteeMemberType.CommitteeMemberTypeDsc = txtCommitteeMemberTypeDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
