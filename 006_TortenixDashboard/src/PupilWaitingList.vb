' Client for the pupil waiting list service. It reads waiting-list rows by pupil or by venue
' contact and saves edited rows back. Both save methods funnel into UpdatePupilWaitingList, which
' sends only the rows reporting HasChanges in a single service call and then accepts changes
' across the whole list it was given. Saving the same rows a second time therefore sends nothing.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class PupilWaitingList
    Inherits DashboardWCFClientBase(Of IPupilWaitingList)

    Private m_FunctionLog As Integer

#Region " Construction / Destruction "

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

#End Region

#Region " Service Endpointaddress "

    Protected Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("PupilWaitingList", "Education"))

    End Function

#End Region

#Region " Service Calls - Read "


    Public Function GetPupilWaitingListByPupil(ByVal PupilID As Guid) As List(Of tblPupilWaitingList)
        ' Copies the rows returned by the service into a new List, so the caller gets its own
        ' mutable list.
        Dim Result As New List(Of tblPupilWaitingList)(Client.GetPupilWaitingListByPupil(Me.ConnectionKey, PupilID))

        Return Result
    End Function

#End Region

#Region " Service Calls - Write "

    Public Sub UpdatePupilWaiting(ByVal UpdateContext As UpdateContext, ByVal tblPupilWaiting As tblPupilWaitingList)
        ' An unchanged record returns with no service call. A changed record is wrapped in a
        ' one-item list so the bulk path does the save.
        If tblPupilWaiting.HasChanges Then

            Dim lst As New List(Of tblPupilWaitingList)
            lst.Add(tblPupilWaiting)
            UpdatePupilWaitingList(UpdateContext, lst)

        End If
    End Sub

    Public Sub UpdatePupilWaitingList(ByVal UpdateContext As UpdateContext, ByVal tblPupilWaitingList As List(Of tblPupilWaitingList))

        ' Example: if three rows are passed and one was edited, only that one row goes to the
        ' service.
        Dim UpdateList = (From O In tblPupilWaitingList Where O.HasChanges).ToList

        If UpdateList.Count > 0 Then
            Me.Client.UpdatePupilWaitingList(Me.ConnectionKey, UpdateContext, UpdateList)
            ' This runs only after the service call returns, and over the full list passed in, so
            ' in the example all three rows end up accepted. If the call throws, the edits stay
            ' pending.
            CustomExtensions.AcceptAllChanges(tblPupilWaitingList)
        End If

    End Sub


    Public Function GetPupilWaitingForVenueContactID(ByVal OwnerType As String, VenueContactID As Guid, ByVal IncludeSatisfiedItems As Boolean) As List(Of tblPupilWaitingList)

        Dim Result As New List(Of tblPupilWaitingList)

        Result = New List(Of tblPupilWaitingList)(Me.Client.GetPupilWaitingForVenueContactID(Me.ConnectionKey, OwnerType, VenueContactID, IncludeSatisfiedItems))

        Return Result

    End Function
#End Region


End Class
