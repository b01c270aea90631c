Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class CentreViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel

    ''' <summary>
    ''' Values start at 0 in declaration order, so reordering changes which tab each index means.
    ''' </summary>
    Public Enum TabIndexEnum
        tabSummary
        tabSchedule
        tabDiary
        tabProspectus
        TabNonWorkingTime
    End Enum

#Region "View Model Data Items and Proxy Lookup"


#End Region




#Region "Record Card Section"

#End Region

#Region "Lookups"

    Public Enum VMCentreListLookupEnum
        AcademicYear
        JobRole
        Activity
        ServiceType
        Subject
        LedgerCode
        ActivityCancelReason
        Group
        ActivitySection
        ActivityLevel
        User
        VenueRoom
    End Enum

#End Region

#Region "Sub ViewModel LK Data Methods"

    ''' <summary>
    ''' Sends the record's add, change or delete to the server, then updates the shared list to
    ''' match. A record that is neither added, modified nor deleted does nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(CentreProxy As CentreProxy, LKCentreViewModelCollection As LKCentreViewModelCollection) As Task


        'Update the ViewModels
        If ItemModel.WasAddedOrModified Then
            ' Only these five fields are sent for syncing. Other fields of the record are not
            ' copied.
            Dim LKCentreModel = New CentreModel With {
                .CentreID = CentreID,
                .Area = Area,
                .Manager = Manager,
                .Prospectus = Prospectus,
                .Archive = Archive
            }

            ' Sent before the lookup fetch below, so the fetched item reflects these values.
            Dim ServerReplyContext = Await CentreProxy.UpdateCentreToSyncAsync(True, LKCentreModel)

            If LKCentreViewModelCollection IsNot Nothing Then
                'Fetch the full object from the server
                Dim ServerLKModelReplyContext = Await CentreProxy.CentreLookupItemAsync(CentreID)

                ' If the fetch fails or returns no model, the shared list is left as it was, even
                ' though the update was already sent.
                If ServerLKModelReplyContext.Success AndAlso ServerLKModelReplyContext.Model IsNot Nothing Then
                    Dim LKCentre = ServerLKModelReplyContext.Model

                    ' A new record gets a new list entry, which becomes current. Any other change
                    ' refreshes the existing entry with the same CentreID.
                    If ItemModel.WasAdded Then
                        If LKCentreViewModelCollection.VMLK IsNot Nothing Then
                            Dim VMNew As New LKCentreViewModel With {
                                .LKCentreModel = LKCentre
                            }
                            LKCentreViewModelCollection.VMLK.Add(VMNew)
                            'Set the newly added object as active
                            Await LKCentreViewModelCollection.SetCurrentLKViewModelAsync(VMNew)
                        End If
                    Else
                        'Default case to just update the model, so update the view model object 
                        'Note that it is possible the current object is not in the current view filters, but we still update it.
                        If LKCentreViewModelCollection IsNot Nothing AndAlso LKCentreViewModelCollection.VMLK IsNot Nothing Then
                            'Update the Model in the existing view model
                            Dim LKCentreViewModel = (From VMItem In LKCentreViewModelCollection.VMLK
                                                     Where VMItem.ID = CentreID
                                                    ).FirstOrDefault
                            ' If no entry has this CentreID, nothing in the list changes.
                            If LKCentreViewModel IsNot Nothing Then
                                LKCentreViewModel.LKCentreModel = LKCentre
                            End If

                        End If
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then

            Dim VMDelete As LKCentreViewModel = Nothing

            'Locate in the master LK list, not the filtered one.
            If LKCentreViewModelCollection IsNot Nothing Then
                VMDelete = (From VMItem In LKCentreViewModelCollection.VMLK
                            Where VMItem.ID = CentreID).FirstOrDefault

                Dim LKCentre = VMDelete?.LKCentreModel
                LKCentreViewModelCollection.VMLK.Remove(VMDelete)

                'Check if any items left in the collection (after the filter)
                If LKCentreViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKCentreViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    'Set the currently selected item to the first in the list (but you could set another)
                    Await LKCentreViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            ' Sent only after the entry is removed locally and the selection has moved. It is sent
            ' even when no collection is passed.
            Dim ServerReplyContext = Await CentreProxy.DeleteCentreToSyncAsync(True, CentreID)

        End If

    End Function


    ''' <summary>
    ''' Sends the same sync calls as the overload above but touches no list or selection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(CentreProxy As CentreProxy) As Task
        'Update the ViewModels
        If ItemModel.WasAddedOrModified Then
            Dim LKCentreModel = New CentreModel With {
                .CentreID = CentreID,
                .Area = Area,
                .Manager = Manager,
                .Prospectus = Prospectus,
                .Archive = Archive
            }

            Dim ServerReplyContext = Await CentreProxy.UpdateCentreToSyncAsync(True, LKCentreModel)
        ElseIf ItemModel.WasDeleted Then
            Dim ServerReplyContext = Await CentreProxy.DeleteCentreToSyncAsync(True, CentreID)
        End If


    End Function
#End Region

End Class
