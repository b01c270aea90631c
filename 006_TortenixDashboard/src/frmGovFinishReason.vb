' Provides a record card for viewing, creating and editing a single governor finish reason, whose
' only editable value is its description. Populate loads the record, or creates a new one for an
' empty ID, and shows it in the text box. Typing flags the card as modified, UpdateData copies the
' text back into the record, and ValidateData checks it. UpdateOK first edits the matching row in
' the lookup list and then saves the record through GovFinishReason.
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4.CoreFunctions

Public Class frmGovFinishReason

    Inherits frmRecordCardBase

    ''' <summary>
    ''' The record currently shown on the card. It is replaced on every Populate and is read by
    ''' UpdateData, ValidateData and UpdateOK.
    ''' </summary>
    Private tblGovFinishReason As tblGovFinishReason

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "GovFinishReason"
    End Sub

    Public Sub New()
        InitializeComponent()
        DefineCommunicationAndExtractMenuItems("{GovFinishReasonDsc}", "Governor Finish Reasons", Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblGovFinishReason"))
        ' Any edit to the description marks the card as modified.
        AddHandler CType(Me.txtGovFinishReasonDsc, System.Windows.Forms.Control).TextChanged, AddressOf Me.FormDataChanged
        Me.ActiveControl = txtGovFinishReasonDsc
    End Sub


    Public Overrides Function Populate(DisplayType As Tortenix.CoreV4.formDisplayType, ID As Guid) As Guid
        txtGovFinishReasonDsc.Focus()
        CurDisplayType = DisplayType
        ' An empty ID means a new record, so the description is unlocked for entry. An existing
        ' record keeps its description locked.
        If ID = Guid.Empty Then
            tblGovFinishReason = New Tortenix.DataObject.Models.tblGovFinishReason
            Exists = False
            Me.PadlockExtender1.SetEnablePadlock(Me.txtGovFinishReasonDsc, Tortenix.CoreV4.EnableType.EnableON)
        Else
            Try
                SyncLookupView(ID)
                Using o As New GovFinishReason(ConnectionKey)
                    tblGovFinishReason = o.GetGovFinishReason(ID)
                End Using
                Exists = True
                Me.PadlockExtender1.SetEnablePadlock(Me.txtGovFinishReasonDsc, Tortenix.CoreV4.EnableType.EnableOFF)
            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Governor FinishReason")
                ' After a load failure the function returns Guid.Empty, and the card is left
                ' unchanged.
                Exit Function
            End Try
        End If
        ' If the loader returns Nothing, the card falls back to a blank new record.
        If tblGovFinishReason Is Nothing Then
            tblGovFinishReason = New Tortenix.DataObject.Models.tblGovFinishReason
            Exists = False
        End If
        'Store the functions RecordCard DataObject so that OI tools can do their stuff with it.
        ID = tblGovFinishReason.GovFinishReason
        RecordCardDTO = tblGovFinishReason
        ' Filling the text box raises TextChanged, which sets Modified. DisplayData clears the
        ' flag again afterwards.
        DisplayData()
        Return ID
    End Function


    Private Sub FormDataChanged(sender As Object, e As EventArgs)
        Modified = True
    End Sub

    Public Overrides Function UpdateOK() As Boolean
        Try
            'Update the Lookup view by directly manipulating the view data
            If CurDisplayType = CoreV4.formDisplayType.Modify AndAlso Not (tblGovFinishReason.ChangeTracker.State = DataObject.Models.ObjectState.Added) Then
                Dim LookupRecord As DataObject.dtoGovFinishReasonLookup
                ' An existing record edits the lookup row at the current position. Otherwise a new
                ' lookup row is appended to the view.
                If Exists Then
                    LookupRecord = LKbm.Current
                Else
                    LookupRecord = New DataObject.dtoGovFinishReasonLookup
                    LKView.Add(LookupRecord)
                End If
                LookupRecord.ID = tblGovFinishReason.GovFinishReason
                LookupRecord.GovFinishReasonDsc = tblGovFinishReason.GovFinishReasonDsc
                ' Stepping the position away and back, then restoring the saved index, makes the
                ' binding manager re-read the edited row. At the last row the step forward is
                ' clamped, so only the step back actually moves.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos
            End If
            'Do the Function Update procedure Here
            Using o As New GovFinishReason(ConnectionKey)
                o.UpdateGovFinishReason(UpdateContext, tblGovFinishReason)
            End Using
            ' Modified is only cleared when the save succeeds. On any exception the error is shown
            ' and False is returned.
            Modified = False
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Private Sub DisplayData()

        txtGovFinishReasonDsc.Text = tblGovFinishReason.GovFinishReasonDsc

        Modified = False
    End Sub

    Public Overrides Sub UpdateData()

        ' Copies the edited description into the record. This must run before ValidateData or
        ' UpdateOK can see the change.
        tblGovFinishReason.GovFinishReasonDsc = Me.txtGovFinishReasonDsc.Text

    End Sub

    Public Overrides Function ValidateData() As String
        Using o As New GovFinishReason(ConnectionKey)
            Return o.ValidateGovFinishReason(tblGovFinishReason)
        End Using
    End Function

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.InitialiseFunction()
    End Sub

End Class
