Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Zendevio.Models
Imports Tortenix.Models
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions

Public Class frmShare

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Share"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{ShareDsc}", "Shares", Common.PluginDefinition.GetCommunicationInfo("tblShare"))

        'Wire up Modified event handler
        AddHandler txtShareDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtShareDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblShare As tblShare
#End Region
    ''' <summary>
    ''' An empty ID gives a blank new share; otherwise the share is loaded and the lookup is
    ''' synced to it. Returns the share's ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtShareDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        'Get and display the requested share, if it exists.
        If ID = Guid.Empty Then

            'No ID value - create a blank share object.
            tblShare = New tblShare

            'Set Exists flag to false for this new record
            Exists = False
        Else

            'Get the share referred to by the ID value.
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Share(Common.ConnectionKey)
                    tblShare = proxy.GetShare(ID)
                End Using

                'Set Exists flag to true for existing records
                Exists = True


            Catch ex As Exception
                ' Exit Function returns the default Guid.Empty, which tells the caller the ID
                ' could not be loaded.
                ShowErrorMessage(ex.Message, "Share")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        'If we have no share, then there's something wrong.
        If tblShare Is Nothing Then
            ' -- New record initialization
            tblShare = New tblShare
            ' A lookup that returns no share falls back to a blank new record, so the rest of
            ' the method never works on Nothing.
            Me.Exists = False
        End If

        'Make sure we mark this record card with the correct ID.
        ID = tblShare.Share

        Me.RecordCardDTO = tblShare

        'Now, display the Share data.
        DisplayData()

        'Return the ID of this share.
        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        'Set modified flag.
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        'Make sure all entries are correct.
        Using proxy As New Share(Common.ConnectionKey)
            Return proxy.ValidateShare(tblShare)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            ' The lookup entry is written before UpdateShare, so a failed save still leaves
            ' the edited name in the lookup list.
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblShare.ChangeTracker.State = ObjectState.Deleted) Then

                'If this is a new data object, then create a new dtoShareLookup record 
                'and add it to the lkView so that the prompt control displays the 
                'new share immediately.

                Dim tmpShareLookup As dtoShareLookup

                If Exists Then

                    ' This relies on SyncLookupView in Populate having made the edited share
                    ' the current lookup row.
                    tmpShareLookup = DirectCast(LKbm.Current, dtoShareLookup)


                Else

                    tmpShareLookup = New dtoShareLookup
                    LKView.Add(tmpShareLookup)


                End If

                tmpShareLookup.ID = tblShare.Share
                tmpShareLookup.ShareDsc = tblShare.ShareDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                ' Stepping away and back makes the bound grid redisplay the current row with
                ' its new values.
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If


            'Load and call Share UpdateShare
            Using proxy As New Share(Common.ConnectionKey)
                proxy.UpdateShare(UpdateContext, tblShare)
            End Using


            'Reset the Modified flag.
            Modified = False

            Return True

        Catch ex As Exception
            'Trap any errors.
            ShowErrorMessage(ex.Message, "Update Error")
            ' Modified stays True, so the unsaved changes are still flagged.
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Modified is cleared after filling because setting the text raises TextChanged, which
    ''' sets it.
    ''' </summary>
    Private Sub DisplayData()

        'Fill control values.
        txtShareDsc.Text = tblShare.ShareDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Share properties.
        tblShare.ShareDsc = txtShareDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
