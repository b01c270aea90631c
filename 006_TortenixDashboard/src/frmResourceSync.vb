Imports Tortenix.CoreV4
Imports Tortenix.DataObject
''' <summary>
''' Synchronises the mobile resource database on this computer with the server, or builds it
''' afresh after an application update.
''' </summary>
Public Class frmResourceSync

    ''' <summary>
    ''' What a sync or initialise run needs: the update context, the progress callbacks of this
    ''' form and the callback run when it ends (ApplicationUpdateRequired, Initialised, Messages).
    ''' </summary>
    Public Class InitialiseDatabaseState
        Public UpdateContext As UpdateContext
        Public SetProgressMaximumDelegate As [Delegate]
        Public SetProgressValueDelegate As [Delegate]
        Public SetStatustTextDelegate As [Delegate]
        Public SyncCompleteDelegate As [Delegate]
        Public ApplicationUpdateRequired As Boolean
    End Class

    Private Delegate Sub dSyncComplete(ApplicationUpdateRequired As Boolean, Initialised As Boolean, Messages As List(Of String))

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ResourceSync"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private Sub frmResourceSync_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add(String.Format("Re-initialise? {0}", IIf(chkReinitialise.Checked, "Y", "N")))
    End Sub

    Public Overrides Function StartProcess() As Boolean
        txtMessages.Text = ""

        Dim State As New InitialiseDatabaseState
        State.UpdateContext = UpdateContext
        State.SetProgressMaximumDelegate = New dsetProgressMaximum(AddressOf setProgressMaximum)
        State.SetProgressValueDelegate = New dsetProgressValue(AddressOf setProgressValue)
        State.SetStatustTextDelegate = New dSetStatusText(AddressOf setStatusText)
        State.SyncCompleteDelegate = New dSyncComplete(AddressOf SyncComplete)
        State.ApplicationUpdateRequired = chkReinitialise.Checked

        If State.ApplicationUpdateRequired Then
            Dim Initialise As New ResourceMobileDatabaseInitialise
            Initialise.InitialiseDatabase(State)
        Else
            Dim Sync As New ResourceMobileDatabaseSync
            Sync.SyncMobileDatabase(State)
        End If
        Return True
    End Function

    Private Sub SyncComplete(ApplicationUpdateRequired As Boolean, Initialised As Boolean, Messages As List(Of String))
        If Messages IsNot Nothing AndAlso Messages.Count > 0 Then
            txtMessages.Text = String.Join(vbCrLf, Messages)
        Else
            txtMessages.Text = If(Initialised, "Mobile database initialised", "Mobile database synchronised")
        End If
        setStatusText("Sync Complete")
    End Sub

End Class
