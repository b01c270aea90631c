' Implements the record card for editing one ethnic group, with a description and an EMS codes
' field. Populate either creates a blank record or fetches one by ID through the EthnicGroup
' service client, then DisplayData copies it into the text boxes. UpdateData copies the text back
' onto the same record object. UpdateOK refreshes the shared lookup list and sends the record to
' the service. The field tblEthnicGroup is the state these methods share, so Populate must run
' before the others.
Imports System.ComponentModel
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject.Models

Public Class frmEthnicGroup
    Inherits frmRecordCardBase

    Private tblEthnicGroup As tblEthnicGroup

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EthnicGroup"
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DefineCommunicationAndExtractMenuItems("{EthnicGroupDsc}", "Ethnic Groups", _
                                           CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblEthnicGroup"))

        ' Any edit to either text box marks the card as modified.
        AddHandler txtEthnicGroupDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtEMSCodes.TextChanged, AddressOf FormDataChanged

        Me.ActiveControl = txtEthnicGroupDsc

    End Sub

    ''' <summary>
    ''' Returns the key of the record now shown. If loading fails, it shows the error and returns
    ''' Guid.Empty, the default for a Guid result.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As Tortenix.CoreV4.formDisplayType, ByVal ID As Guid) As Guid
        Me.txtEthnicGroupDsc.Focus()

        Me.CurDisplayType = DisplayType
        If ID = Guid.Empty Then
            tblEthnicGroup = New tblEthnicGroup
            Me.Exists = False
            ' A new record gets an editable description box. A loaded record gets it locked.
            Me.PadlockExtender1.SetEnablePadlock(Me.txtEthnicGroupDsc, Tortenix.CoreV4.EnableType.Open)
        Else
            Try
                SyncLookupView(ID)
                Using lClient As New EthnicGroup(Common.ConnectionKey)
                    tblEthnicGroup = lClient.GetEthnicGroup(ID)
                End Using
                Me.Exists = True
                Me.PadlockExtender1.SetEnablePadlock(Me.txtEthnicGroupDsc, Tortenix.CoreV4.EnableType.Locked)
            Catch ex As Exception
                Tortenix.CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "EthnicGroup")
                Exit Function
            End Try
        End If
        ' Covers a lookup that returned no record: the card falls back to a blank, editable new
        ' record.
        If tblEthnicGroup Is Nothing Then
            tblEthnicGroup = New tblEthnicGroup
            Me.Exists = False
            Me.PadlockExtender1.SetEnablePadlock(Me.txtEthnicGroupDsc, Tortenix.CoreV4.EnableType.Open)
        End If
        ID = tblEthnicGroup.EthnicGroup
        Me.RecordCardDTO = tblEthnicGroup

        ' DisplayData resets Modified after filling the boxes, so the TextChanged events it raises
        ' do not count as user edits.
        DisplayData()

        Return ID
    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Using lProxy As New EthnicGroup(Common.ConnectionKey)
            ' Checks the record object, not the text boxes, so it sees text only after UpdateData
            ' has copied it in.
            Return lProxy.ValidateEthnicGroup(tblEthnicGroup)
        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            If Me.CurDisplayType = CoreV4.formDisplayType.Update Then
                ' The lookup row is only touched in Update mode and when the change tracker
                ' reports a change. The service update below runs in every case.
                If tblEthnicGroup.ChangeTracker.State <> DataObject.Models.ObjectState.Unchanged Then

                    Dim lEth As dtoEthnicGroupLookup
                    If Me.Exists Then
                        lEth = LKbm.Current
                    Else
                        lEth = New dtoEthnicGroupLookup
                        ' A record that did not exist before gets a new lookup row, so the list
                        ' shows it.
                        LKView.Add(lEth)
                    End If

                    lEth.ID = tblEthnicGroup.EthnicGroup
                    lEth.RecordDsc = tblEthnicGroup.EthnicGroupDsc

                    ' Moves the position forward and back, then restores the saved value, so the
                    ' card ends on the same row it started on.
                    Dim LKpos As Integer = LKbm.Position
                    LKbm.Position += 1
                    LKbm.Position -= 1
                    LKbm.Position = LKpos
                End If
            End If

            Using lProxy As New EthnicGroup(Common.ConnectionKey)
                lProxy.UpdateEthnicGroup(Me.UpdateContext, tblEthnicGroup)
            End Using

            Me.Modified = False
            Return True

        Catch ex As Exception
            ' On failure Modified stays set, and False tells the caller the save did not happen.
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Private Sub DisplayData()
        txtEthnicGroupDsc.Text = tblEthnicGroup.EthnicGroupDsc
        txtEMSCodes.Text = tblEthnicGroup.EMSCodes

        Me.Modified = False
    End Sub

    Public Overrides Sub UpdateData()
        tblEthnicGroup.EthnicGroupDsc = txtEthnicGroupDsc.Text
        tblEthnicGroup.EMSCodes = txtEMSCodes.Text
    End Sub

    Private Sub frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.InitialiseFunction()
    End Sub

    Private Sub txtEMSCodes_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEMSCodes.ValueChanged

    End Sub
End Class
