Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for committees: the governors' committees and the school each sits for.
''' </summary>
Public Class frmCommittee

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Committee"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Fill the lookups.
        ComboLookup.LookupSchool(cbxSchoolID)

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{CommitteeDsc}", "Committees", Common.PluginDefinition.GetCommunicationInfo("tblCommittee"))

        'Wire up Modified event handler
        AddHandler txtCommitteeDsc.TextChanged, AddressOf FormDataChanged
        AddHandler cbxSchoolID.ValueChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtCommitteeDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblCommittee As tblCommittee
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new committee; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtCommitteeDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank committee.
            tblCommittee = New tblCommittee
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Committee(Common.ConnectionKey)
                    tblCommittee = proxy.GetCommittee(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Committee")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblCommittee Is Nothing Then
            tblCommittee = New tblCommittee
            Me.Exists = False
        End If

        ID = tblCommittee.CommitteeID

        Me.RecordCardDTO = tblCommittee

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        If tblCommittee.CommitteeDsc = "" Then
            Return "Please enter the Committee description"
        End If
        Return ""

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblCommittee.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoCommitteeLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoCommitteeLookup)
                Else
                    tmpLookup = New dtoCommitteeLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblCommittee.CommitteeID
                tmpLookup.CommitteeDsc = tblCommittee.CommitteeDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Committee(Common.ConnectionKey)
                proxy.UpdateCommittee(UpdateContext, tblCommittee)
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
        txtCommitteeDsc.Text = tblCommittee.CommitteeDsc
        cbxSchoolID.Value = tblCommittee.SchoolID

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Committee properties.
        tblCommittee.CommitteeDsc = txtCommitteeDsc.Text
        If cbxSchoolID.Value Is Nothing OrElse Not TypeOf cbxSchoolID.Value Is Guid Then
            tblCommittee.SchoolID = Nothing
        Else
            tblCommittee.SchoolID = DirectCast(cbxSchoolID.Value, Guid)
        End If
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
