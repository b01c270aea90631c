' Sends a group's pending change to the server through a GroupProxy and, in one overload, keeps a
' lookup list of groups in step with that change. Both overloads branch on the ItemModel change
' flags. An added or modified group is copied field by field into a new GroupModel and sent with
' UpdateGroupToSyncAsync, while a deleted group is sent by GroupID to DeleteGroupToSyncAsync. The
' overload that takes an LKGroupViewModelCollection also fetches the group's lookup item after an
' update and either appends it or refreshes the matching entry, and on a delete it removes the
' entry and resets the selection before contacting the server. A group with none of these flags
' set causes no work at all.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class GroupViewModel

    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


#Region "ViewModel Data handling functions"




    ''' <summary>
    ''' Passing Nothing for LKGroupViewModelCollection still sends the update or delete to the
    ''' server but skips all lookup list handling.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(GroupProxy As GroupProxy, LKGroupViewModelCollection As LKGroupViewModelCollection) As Task

        ' The added-or-modified test comes first, so the delete branch runs only for an item that
        ' reports neither of those states.
        If Me.ItemModel.WasAddedOrModified Then
            'is update or add

            Dim LGroupModel As New GroupModel With {.GroupID = Me.GroupID,
                                                     .GroupDsc = Me.GroupDsc,
                                                     .ServiceType = Me.ServiceType,
                                                     .CentreID = Me.CentreID,
                                                     .Genre = Me.Genre,
                                                     .UsePart = Me.UsePart,
                                                      .UsePartLevel = Me.UsePartLevel,
                                                      .UseMemberNo = Me.UseMemberNo,
                                                      .ActivityRate = Me.ActivityRate,
                                                      .VATCode = Me.VATCode,
                                                      .GAEnabled = Me.GAEnabled,
                                                      .TeacherID = Me.TeacherID,
                                                      .Department = Me.Department,
                                                      .LedgerCode = Me.LedgerCode,
                                                      .ActivitySection = Me.ActivitySection,
                                                      .ActivityLevel = Me.ActivityLevel,
                                                      .AgeFrom = Me.AgeFrom,
                                                      .AgeTo = Me.AgeTo,
                                                      .FullDsc = Me.FullDsc,
                                                      .Audience = Me.Audience,
                                                      .MinimumRequirements = Me.MinimumRequirements,
                                                      .Instructions = Me.Instructions,
                                                      .ReportDiscipline = Me.ReportDiscipline,
                                                      .Tags = Me.Tags,
                                                      .EvidenceRequired = Me.EvidenceRequired,
                                                      .EvidenceDsc = Me.EvidenceDsc,
                                                      .RequestExperience = Me.RequestExperience,
                                                      .RequestReason = Me.RequestReason,
                                                      .RequestShareContactInfo = Me.RequestShareContactInfo,
                                                      .AdditionalInformationForm = Me.AdditionalInformationForm,
                                                      .Capacity = Me.Capacity,
                                                      .OverCapacityOption = Me.OverCapacityOption,
                                                      .Archive = Me.Archive
                                                     }

            ' The reply is not inspected, so the lookup fetch below goes ahead whether or not the
            ' update succeeded on the server.
            Dim ServerReplyContext = Await GroupProxy.UpdateGroupToSyncAsync(True, LGroupModel)

            ' The extra round trip for the lookup item is made only when there is a collection to
            ' receive it.
            If Not LKGroupViewModelCollection Is Nothing Then
                'isupdate
                Dim ServerLKStringReplyContext = Await GroupProxy.GroupLookupItemAsync(Me.GroupID)

                ' A failed reply or a reply without a model leaves the lookup list exactly as it
                ' was.
                If ServerLKStringReplyContext.Success AndAlso Not ServerLKStringReplyContext.Model Is Nothing Then

                    Dim LKGroupModel = ServerLKStringReplyContext.Model

                    ' Both added and modified items reach this point, so WasAdded is what
                    ' separates appending a new entry from refreshing an existing one.
                    If Me.ItemModel.WasAdded Then
                        ' For a new group with no VMLK list, the fetched lookup item is dropped.
                        If Not LKGroupViewModelCollection.VMLK Is Nothing Then
                            Dim NewLKGroupVM = New LKGroupViewModel With {.LKGroupModel = LKGroupModel}
                            'its new
                            LKGroupViewModelCollection.VMLK.Add(NewLKGroupVM)
                            ' The new entry is made current right after it is appended, so the
                            ' selection follows the group that was just added.
                            Await LKGroupViewModelCollection.SetCurrentLKViewModelAsync(NewLKGroupVM)
                        End If
                    Else
                        'its update
                        If Not LKGroupViewModelCollection Is Nothing AndAlso Not LKGroupViewModelCollection.VMLK Is Nothing Then
                            ' Entries are matched on ID against GroupID. FirstOrDefault takes the
                            ' first match if IDs repeat and gives Nothing if no entry matches.
                            Dim FoundLKVM = LKGroupViewModelCollection.VMLK.Where(Function(i)
                                                                                      Return i.ID = Me.GroupID
                                                                                  End Function).FirstOrDefault

                            ' A modified group with no entry in the list is not added here. Only
                            ' existing entries are refreshed.
                            If Not FoundLKVM Is Nothing Then
                                ' The model is swapped in place, so the same view model object
                                ' stays in the list and keeps its position.
                                FoundLKVM.LKGroupModel = LKGroupModel
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            ' The local list is changed before the server delete is sent, and it is not restored
            ' if that call fails.
            Dim DeletedLKGroupVM As LKGroupViewModel = Nothing


            ' For example, with GroupID 7 and entries with IDs 3, 7 and 9, the entry with ID 7 is
            ' found and removed, leaving 3 and 9.
            If Not LKGroupViewModelCollection Is Nothing AndAlso Not LKGroupViewModelCollection.VMLK Is Nothing Then
                DeletedLKGroupVM = LKGroupViewModelCollection.VMLK.Where(Function(i)
                                                                             Return i.ID = Me.GroupID
                                                                         End Function).FirstOrDefault

                If Not DeletedLKGroupVM Is Nothing Then
                Dim LKGroupModel = DeletedLKGroupVM.LKGroupModel


                LKGroupViewModelCollection.VMLK.Remove(DeletedLKGroupVM)

                ' After the removal the filtered view is checked rather than VMLK. An empty
                ' filtered view clears the current item, and otherwise -1 is passed to
                ' SetSelectedAsync.
                If LKGroupViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKGroupViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else

                    Await LKGroupViewModelCollection.SetSelectedAsync(-1)
                End If
                End If
            End If

            ' The delete is sent by ID even when the collection is Nothing or no matching entry
            ' was found, and its reply is not checked.
            Dim ServerReplyContext = Await GroupProxy.DeleteGroupToSyncAsync(True, Me.GroupID)

        End If
    End Function

    ''' <summary>
    ''' This overload does the same server synchronisation as the one above, with no lookup fetch
    ''' and no list changes, for callers that hold no lookup collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(GroupProxy As GroupProxy) As Task

        If Me.ItemModel.WasAddedOrModified Then
            'is update or add

            Dim LGroupModel As New GroupModel With {.GroupID = Me.GroupID,
                                                     .GroupDsc = Me.GroupDsc,
                                                     .ServiceType = Me.ServiceType,
                                                     .CentreID = Me.CentreID,
                                                     .Genre = Me.Genre,
                                                     .UsePart = Me.UsePart,
                                                      .UsePartLevel = Me.UsePartLevel,
                                                      .UseMemberNo = Me.UseMemberNo,
                                                      .ActivityRate = Me.ActivityRate,
                                                      .VATCode = Me.VATCode,
                                                      .GAEnabled = Me.GAEnabled,
                                                      .TeacherID = Me.TeacherID,
                                                      .Department = Me.Department,
                                                      .LedgerCode = Me.LedgerCode,
                                                      .ActivitySection = Me.ActivitySection,
                                                      .ActivityLevel = Me.ActivityLevel,
                                                      .AgeFrom = Me.AgeFrom,
                                                      .AgeTo = Me.AgeTo,
                                                      .FullDsc = Me.FullDsc,
                                                      .Audience = Me.Audience,
                                                      .MinimumRequirements = Me.MinimumRequirements,
                                                      .Instructions = Me.Instructions,
                                                      .ReportDiscipline = Me.ReportDiscipline,
                                                      .Tags = Me.Tags,
                                                      .EvidenceRequired = Me.EvidenceRequired,
                                                      .EvidenceDsc = Me.EvidenceDsc,
                                                      .RequestExperience = Me.RequestExperience,
                                                      .RequestReason = Me.RequestReason,
                                                      .RequestShareContactInfo = Me.RequestShareContactInfo,
                                                      .AdditionalInformationForm = Me.AdditionalInformationForm,
                                                      .Capacity = Me.Capacity,
                                                      .OverCapacityOption = Me.OverCapacityOption,
                                                      .Archive = Me.Archive
                                                     }

            ' As in the other overload, the reply is not examined, so a failed update is not
            ' reported to the caller.
            Dim ServerReplyContext = Await GroupProxy.UpdateGroupToSyncAsync(True, LGroupModel)

        ElseIf Me.ItemModel.WasDeleted Then

            ' Only GroupID is needed to delete, so no GroupModel is built on this branch.
            Dim ServerReplyContext = Await GroupProxy.DeleteGroupToSyncAsync(True, Me.GroupID)

        End If
    End Function
#End Region

End Class
