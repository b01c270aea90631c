' Record card form that shows and edits one job role description on top of frmRecordCardBase.
' Populate loads the tblJobRole record by ID, or creates a new one, hands it to the base as
' RecordCardDTO and copies its description into txtJobRole through DisplayData. Typing sets
' Modified through the TextChanged handler. UpdateData copies the text back into the record, and
' UpdateOK saves it through the JobRole data access object, first mirroring an added record into
' the base's lookup list. The tblJobRole field is Nothing until Populate runs, so Populate must
' come before UpdateData or UpdateOK.
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Public Class frmJobRole
    Inherits frmRecordCardBase

    Private tblJobRole As DataObject.Models.tblJobRole

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler txtJobRole.TextChanged, AddressOf FormDataChanged
        ActiveControl = txtJobRole

    End Sub

    ''' <summary>
    ''' An empty ID means a new record. On a load failure the error is shown and Exit Function
    ''' returns the default Guid.Empty with the form left undisplayed.
    ''' </summary>
    Public Overrides Function Populate(DisplayType As formDisplayType, ID As Guid) As Guid
        txtJobRole.Focus()
        Me.CurDisplayType = DisplayType
        If ID = Guid.Empty Then
            tblJobRole = New DataObject.Models.tblJobRole
            Me.Exists = False
            PadlockExtender1.SetEnablePadlock(txtJobRole, EnableType.EnableOnAdd)
        Else
            Try
                Me.SyncLookupView(ID)
                Using dal As New JobRole(ConnectionKey)
                    tblJobRole = dal.GetJobRole(ID)
                End Using
                Me.Exists = True
                PadlockExtender1.SetEnablePadlock(txtJobRole, EnableType.EnableOnEdit)
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "JobRole")
                Exit Function
            End Try
        End If

        ' GetJobRole can hand back Nothing, and a blank record is then used and treated as not yet
        ' existing.
        If tblJobRole Is Nothing Then
            tblJobRole = New DataObject.Models.tblJobRole
            Me.Exists = False
        End If
        ' The returned ID is taken from the record's own key, not the argument.
        ID = tblJobRole.JobRole

        RecordCardDTO = tblJobRole
        Me.DisplayData()
        Return ID

    End Function

    Private Sub FormDataChanged(sender As Object, e As System.EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function UpdateOK() As Boolean

        Try
            ' The lookup list is only touched for adds that are not being deleted. An existing
            ' record reuses the current lookup row, and otherwise a new row is appended.
            If ((Me.CurDisplayType = formDisplayType.Add) AndAlso (tblJobRole.ChangeTracker.State <> ObjectState.Deleted)) Then
                Dim lookupTbl As DataObject.dtoJobRoleLookup
                If Me.Exists Then
                    lookupTbl = DirectCast(Me.LKbm.Current, dtoJobRoleLookup)
                Else
                    lookupTbl = New dtoJobRoleLookup
                    Me.LKView.Add(lookupTbl)
                End If

                lookupTbl.ID = tblJobRole.JobRole
                lookupTbl.JobRoleDsc = tblJobRole.JobRoleDsc
                ' Moving the position away and back, then restoring the saved value, lets bound
                ' views pick up the changed ID and description.
                Dim LKpos As Integer = Me.LKbm.Position
                Me.LKbm.Position += 1
                Me.LKbm.Position -= 1
                Me.LKbm.Position = LKpos
            End If
            Using dal As New JobRole(ConnectionKey)
                dal.UpdateJobRole(UpdateContext, tblJobRole)
            End Using

            ' Modified is only cleared after a successful save. On failure it stays set and False
            ' is returned.
            Modified = False

            Return True

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function

    '**************************************************************************
    ' Name:DisplayData()
    ' Purpose: displays member data 
    '**************************************************************************
    Private Sub DisplayData()


        txtJobRole.Text = tblJobRole.JobRoleDsc

        ' Setting the text raises TextChanged, which sets Modified, so the flag has to be cleared
        ' afterwards.
        Modified = False
    End Sub

    '**************************************************************************
    ' Name:UpdateData()
    ' Purpose: updates member data from the form
    '**************************************************************************
    Public Overrides Sub UpdateData()
        tblJobRole.JobRoleDsc = txtJobRole.Text

    End Sub

    '**************************************************************************
    ' Name:frm_Load(sender As Object, e As EventArgs)  Handles Me.Load
    ' Purpose: initialises the function
    '**************************************************************************
    Private Sub frm_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

    Private Sub frmBase_Fill_Panel_Paint(sender As Object, e As PaintEventArgs) Handles frmBase_Fill_Panel.Paint

    End Sub

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "JobRole"
    End Sub

End Class
