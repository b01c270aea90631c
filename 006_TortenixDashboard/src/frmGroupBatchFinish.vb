''' <summary>
''' Dialog that finishes a group's current members in one step: Display stores the group, wires
''' change tracking and shows it modally. On apply, each member who started before the chosen date
''' and has no finish date is reported through PupilFinishConfirmed with the selected leave reason
''' and finish date. GroupBatchFinishComplete then signals the end.
''' </summary>
Public Class frmGroupBatchFinish

    Inherits frmEditBase


    Public Event PupilFinishConfirmed(ByVal RecordID As Guid, ByVal LeaveReason As Guid, ByVal LeaveReasonDsc As String, ByVal FinishDate As Date)
    Public Event GroupBatchFinishComplete()

    Private m_tblGroup As DataObject.Models.tblGroup


    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "BatchGroupFinish"
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ComboLookup.LookupLeaveReason(cbxLeaveReason, False)
    End Sub

    Public Sub Display(ByVal tblGroup As DataObject.Models.tblGroup)
        m_tblGroup = tblGroup
        addHandlers()
        ShowDialog()
    End Sub


    Private Sub addHandlers()
        AddHandler cbxLeaveReason.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpFinishDate.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpMembersStartingBefore.ValueChanged, AddressOf FormDataChanged

    End Sub


    Public Overrides Sub ApplyChanges()
        MyBase.ApplyChanges()

        ' Check to see if we have selected any members
        Dim lstFinishMemberIDs As New Collections.Generic.List(Of System.Guid)
        For Each tblGroupMember As DataObject.Models.tblGroupMember In m_tblGroup.tblGroupMembers
            ' The comparison is strict, so a member whose StartDate equals the cutoff value stays
            ' active.
            If tblGroupMember.StartDate < dtpMembersStartingBefore.Value AndAlso _
                    Not tblGroupMember.FinishDate.HasValue Then
                lstFinishMemberIDs.Add(tblGroupMember.GroupMemberID)
            End If
        Next

        ' IDs are gathered first and the events raised afterwards, so a handler that changes the
        ' member collection cannot break the loop above.
        For Each MemberID As System.Guid In lstFinishMemberIDs
            RaiseEvent PupilFinishConfirmed(MemberID, cbxLeaveReason.Value, cbxLeaveReason.Text, dtpFinishDate.Value.date)
        Next

        RaiseEvent GroupBatchFinishComplete()

        Modified = False
        Close()
    End Sub

    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

End Class
