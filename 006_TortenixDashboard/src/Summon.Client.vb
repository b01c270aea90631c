' Wraps the remote Summon service. Reads fetch one summons or a debtor's list and switch on change
' tracking, so later edits are recorded. A save sends the record only when tracking shows changes.
Option Strict On
Option Explicit On

Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class Summon
    Inherits DashboardWCFClientBase(Of ISummon)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Summon", "Education"), New System.ServiceModel.Channels.AddressHeader() {})
    End Function

    Public Function GetSummon(ByVal Summon As Guid) As tblSummon

        Dim ReturnValue As tblSummon
        ReturnValue = Me.Client.GetSummon(Me.ConnectionKey, Summon)
        ' Tracking starts here so that edits the caller makes afterwards can be seen by HasChanges
        ' in UpdateSummon.
        ReturnValue.StartTrackingAll()
        Return ReturnValue
    End Function

    Public Function GetSummonList(ByVal Debtor As Guid) As List(Of tblSummon)
        Dim ReturnValue As New List(Of tblSummon)(Me.Client.GetSummonList(Me.ConnectionKey, Debtor))
        ReturnValue.StartTrackingAll()
        Return ReturnValue
    End Function

    Public Sub UpdateSummon(ByVal UpdateContext As UpdateContext, ByVal tblSummon As tblSummon)
        If tblSummon.HasChanges Then
            Me.Client.UpdateSummon(Me.ConnectionKey, UpdateContext, tblSummon)
            ' Changes are accepted only after a send, so an unchanged record is left untouched.
            tblSummon.AcceptAllChanges()
        End If

    End Sub

End Class
