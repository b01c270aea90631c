Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Enums
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.Runtime.CompilerServices
Imports Tortenix.Connector.ConnectorSharedData
Imports Tortenix.IDataAccess

''' <summary>
''' Client for the diary venue service. It also flags room and contact clashes across a list of
''' bookings.
''' </summary>
Public Class DiaryVenue
    Inherits DashboardWCFClientBase(Of IDiaryVenue)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    ''' <summary>
    ''' This abstract method needs to be overridden by each Worker Base Class.
    ''' It's purpose is to provide the endpoint infrmation for the service.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Dim EndPoint As New EndpointAddress(DashboardCloudService.getEndpointAddress("DiaryVenue", "Education"))
        Return EndPoint
    End Function

    ''' <summary>
    ''' Retrieves an instance of Diary Venue by its Id which is the Primary Key.
    ''' </summary>
    ''' <param name="DiaryVenue">Diary Venue Id</param>
    ''' <returns>Returns an instance of tblDiaryVenue with change tracking started.</returns>
    Public Function GetDiaryVenue(DiaryVenue As Guid) As tblDiaryVenue

        Dim tblDiaryVenue As tblDiaryVenue = Nothing
        tblDiaryVenue = client.GetDiaryVenue(ConnectionKey, DiaryVenue)
        ' Tracking is started so that later edits register as changes. A Nothing result from the
        ' service throws here.
        tblDiaryVenue.StartTrackingAll()
        Return tblDiaryVenue

    End Function

    ''' <summary>
    ''' Detects if there are any conflicts for a single Venue on similar dates.
    ''' </summary>
    ''' <param name="tblDiaryVenueList">List of Diary Venues.</param>
    ''' <returns>- " True " if conflict exists for the same venue on similar dates, else " False " .</returns>
    Public Function DetectConflicts(tblDiaryVenueList As List(Of tblDiaryVenue)) As Boolean

        ' First, we need to reset all the conflicts that may already exist
        For Each V As tblDiaryVenue In tblDiaryVenueList
            ' Clearing first makes each call rebuild the conflict lists from scratch, so clashes
            ' that no longer exist are not left behind.
            V.ConflictingDiaryVenueList.Clear()
            For Each tblDiaryUser As tblDiaryUser In V.tblDiaryUsers
                tblDiaryUser.ConflictingDiaryUserList.Clear()
            Next
        Next

        'Variable to return
        Dim hasConflict As Boolean = False

        For Each DRV In tblDiaryVenueList
            ' Bookings with no VenueRoom are never compared by room.
            If DRV.VenueRoom.HasValue Then

                For Each DRVN In tblDiaryVenueList

                    If DRVN.VenueRoom.HasValue Then
                        ' IsNot compares object references, so a booking is never matched with
                        ' itself. Two separate objects with identical values still clash.
                        If DRV.VenueRoom.Equals(DRVN.VenueRoom) AndAlso DRV IsNot DRVN Then

                            ' Only bookings that start on the same calendar date are compared.
                            If DRV.StartDateTime.Date = DRVN.StartDateTime.Date Then

                                ' Touching end points do not clash: 09:00-10:00 and 10:00-11:00
                                ' pass. The last clause catches identical intervals. Only DRV's
                                ' list gets DRVN; DRVN receives DRV when the outer loop reaches
                                ' it.
                                If ((DRV.StartDateTime > DRVN.StartDateTime AndAlso DRV.StartDateTime < DRVN.EndDateTime) OrElse
                                        (DRV.EndDateTime > DRVN.StartDateTime AndAlso DRV.EndDateTime < DRVN.EndDateTime) OrElse
                                        (DRVN.StartDateTime > DRV.StartDateTime AndAlso DRVN.StartDateTime < DRV.EndDateTime) OrElse
                                        (DRVN.EndDateTime > DRV.StartDateTime AndAlso DRVN.EndDateTime < DRV.EndDateTime) OrElse
                                        (DRV.StartDateTime = DRVN.StartDateTime AndAlso DRV.EndDateTime = DRVN.EndDateTime)) Then

                                    ' Guards against listing the same booking twice.
                                    If Not DRV.ConflictingDiaryVenueList.Contains(DRVN) Then
                                        DRV.ConflictingDiaryVenueList.Add(DRVN)
                                    End If

                                    hasConflict = True
                                End If

                            End If

                        End If
                    End If
                Next
            End If

            'Detect for Conflict for the same Contact(user) on similar dates
            For Each DUR As tblDiaryUser In DRV.tblDiaryUsers
                ' Contacts are checked for every booking, including those without a room, and
                ' across all bookings in the list.
                For Each DRV1 In tblDiaryVenueList
                    For Each DUR1 As tblDiaryUser In DRV1.tblDiaryUsers

                        ' Matching is by ContactId, so one person booked in two rooms at
                        ' overlapping times clashes.
                        If DUR.ContactId = DUR1.ContactId AndAlso DUR IsNot DUR1 Then

                            If DUR.StartDateTime.Date = DUR1.StartDateTime.Date Then

                                If ((DUR.StartDateTime > DUR1.StartDateTime AndAlso DUR.StartDateTime < DUR1.EndDateTime) OrElse
                                    (DUR.EndDateTime > DUR1.StartDateTime AndAlso DUR.EndDateTime < DUR1.EndDateTime) OrElse
                                    (DUR1.StartDateTime > DUR.StartDateTime AndAlso DUR1.StartDateTime < DUR.EndDateTime) OrElse
                                    (DUR1.EndDateTime > DUR.StartDateTime AndAlso DUR1.EndDateTime < DUR.EndDateTime) OrElse
                                    (DUR.StartDateTime = DUR1.StartDateTime AndAlso DUR.EndDateTime = DUR1.EndDateTime)) Then

                                    If Not DUR.ConflictingDiaryUserList.Contains(DUR1) Then
                                        DUR.ConflictingDiaryUserList.Add(DUR1)
                                    End If

                                    hasConflict = True

                                End If

                            End If
                        End If
                    Next
                Next
            Next

        Next
        ' True if any room or contact clash was found. An empty list returns False.
        Return hasConflict

    End Function

End Class
