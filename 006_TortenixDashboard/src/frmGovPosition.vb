' Provides a record card for viewing, creating and editing a single governor position, whose only
' editable value is its description. Populate loads the record, or creates a new one for an empty
' ID, and shows it in the text box. Typing flags the card as modified, UpdateData copies the text
' back into the record, and ValidateData checks it. UpdateOK saves through GovPosition first and
' only afterwards edits the matching row in the lookup list.
Imports Tortenix.DataObject
Imports System.ComponentModel
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions

Public Class frmGovPosition

    Inherits frmRecordCardBase

    ''' <summary>
    ''' The record currently shown on the card. It is replaced on every Populate and is read by
    ''' UpdateData, ValidateData and UpdateOK.
    ''' </summary>
    Private tblGovPosition As tblGovPosition

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "GovPosition"
    End Sub

    Public Sub New()
        InitializeComponent()
        DefineCommunicationAndExtractMenuItems("{GovPositionDsc}", "Governor Positions", Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblGovPosition"))
        ' Any edit to the description marks the card as modified.
        AddHandler CType(Me.txtGovPositionDsc, System.Windows.Forms.Control).TextChanged, AddressOf Me.FormDataChanged
        Me.ActiveControl = txtGovPositionDsc
    End Sub


    Public Overrides Function Populate(DisplayType As Tortenix.CoreV4.formDisplayType, ID As Guid) As Guid
        txtGovPositionDsc.Focus()
        CurDisplayType = DisplayType
        ' An empty ID means a new record, so the description is unlocked for entry. An existing
        ' record keeps its description locked.
        If ID = Guid.Empty Then
            tblGovPosition = New Tortenix.DataObject.Models.tblGovPosition
            Exists = False
            Me.PadlockExtender1.SetEnablePadlock(Me.txtGovPositionDsc, Tortenix.CoreV4.EnableType.EnableON)
        Else
            Try
                SyncLookupView(ID)
                Using o As New GovPosition(ConnectionKey)
                    tblGovPosition = o.GetGovPosition(ID)
                End Using
                Exists = True
                Me.PadlockExtender1.SetEnablePadlock(Me.txtGovPositionDsc, Tortenix.CoreV4.EnableType.EnableOFF)
            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Governor Position")
                ' After a load failure the function returns Guid.Empty, and the card is left
                ' unchanged.
                Exit Function
            End Try
        End If
        ' If the loader returns Nothing, the card falls back to a blank new record.
        If tblGovPosition Is Nothing Then
            tblGovPosition = New Tortenix.DataObject.Models.tblGovPosition
            Exists = False
        End If
        'Store the functions RecordCard DataObject so that OI tools can do their stuff with it.
        ID = tblGovPosition.GovPosition
        RecordCardDTO = tblGovPosition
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
            ' The test is taken before the save, so it reflects the change-tracker state as it was
            ' before UpdateGovPosition runs.
            Dim UpdateLookup As Boolean = CurDisplayType = CoreV4.formDisplayType.Modify AndAlso Not (tblGovPosition.ChangeTracker.State = DataObject.Models.ObjectState.Added)
            'Do the Function Update procedure Here
            Using o As New GovPosition(ConnectionKey)
                o.UpdateGovPosition(UpdateContext, tblGovPosition)
            End Using
            'Update the Lookup view by directly manipulating the view data
            If UpdateLookup Then
                Dim LookupRecord As DataObject.dtoGovPositionLookup
                If Exists Then
                    LookupRecord = LKbm.Current
                Else
                    LookupRecord = New DataObject.dtoGovPositionLookup
                    LKView.Add(LookupRecord)
                End If
                LookupRecord.ID = tblGovPosition.GovPosition
                LookupRecord.GovPositionDsc = tblGovPosition.GovPositionDsc
                ' Stepping the position away and back, then restoring the saved index, makes the
                ' binding manager re-read the edited row.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos
            End If
            ' Modified is only cleared on success. On any exception the error is shown and False
            ' is returned.
            Modified = False
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Private Sub DisplayData()

        txtGovPositionDsc.Text = tblGovPosition.GovPositionDsc

        Modified = False
    End Sub

    Public Overrides Sub UpdateData()

        ' Copies the edited description into the record. This must run before ValidateData or
        ' UpdateOK can see the change.
        tblGovPosition.GovPositionDsc = Me.txtGovPositionDsc.Text

    End Sub

    Public Overrides Function ValidateData() As String
        Using o As New GovPosition(ConnectionKey)
            Return o.ValidateGovPosition(tblGovPosition)
        End Using
    End Function

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.InitialiseFunction()
    End Sub

End Class
