' Sends this audition's pending change to the sync layer through the proxy and, in one overload,
' keeps a lookup list in step with it. Each overload reads the item model's state flags: an added
' or modified item is copied into a new AuditionModel and passed to UpdateAuditionToSyncAsync,
' while a deleted item is passed by its Audition key to DeleteAuditionToSyncAsync. The overload
' that takes a LKAuditionViewModelCollection also updates that list. After an update it fetches
' the server's lookup row and either adds a new entry or refreshes the matching one; before a
' delete it removes the entry and resets the current or selected item. If neither flag is set,
' neither overload does anything.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "Properties"




#End Region

#Region "Methods"



    ''' <summary>
    ''' The add/modify branch is checked first, so an item reporting both states is treated as an
    ''' update. The collection argument may be Nothing, and then only the proxy is called.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(AuditionProxy As AuditionProxy, LKAuditionViewModelCollection As LKAuditionViewModelCollection) As Task

        If Me.ItemModel.WasAddedOrModified Then
            'create copy of ViewModel properties
            Dim Model As New AuditionModel With {
                    .Audition = Me.Audition,
                    .AuditionDsc = Me.AuditionDsc,
                    .AuditionCode = Me.AuditionCode,
                    .ServiceType = Me.ServiceType,
                    .StartDate = Me.StartDate,
                    .EndDate = Me.EndDate,
                    .AcademicYear = Me.AcademicYear,
                    .FullDsc = Me.FullDsc,
                    .Audience = Me.Audience,
                    .ActivitySection = Me.ActivitySection,
                    .ActivityLevel = Me.ActivityLevel,
                    .MinimumRequirements = Me.MinimumRequirements,
                    .Instructions = Me.Instructions,
                    .AgeFrom = Me.AgeFrom,
                    .AgeTo = Me.AgeTo,
                    .Cost = Me.Cost,
                    .LedgerCode = Me.LedgerCode,
                    .AuditionStatus = Me.AuditionStatus,
                    .VATCode = Me.VATCode,
                    .AdditionalInformationForm = Me.AdditionalInformationForm
                }
            ' Together with the initializer these lines make up the whole snapshot. Any property
            ' left out reaches the proxy with the AuditionModel default instead of the view
            ' model's value.
            Model.EvidenceRequired = Me.EvidenceRequired
            Model.EvidenceDsc = Me.EvidenceDsc
            Model.RequestExperience = Me.RequestExperience
            Model.RequestReason = Me.RequestReason
            Model.OpenDate = Me.OpenDate
            Model.CloseDate = Me.CloseDate
            Model.CourseStartDate = Me.CourseStartDate
            Model.AuditionResultForm = Me.AuditionResultForm
            Model.ImageExists = Me.ImageExists
            Model.Tags = Me.Tags
            Model.Archive = Me.Archive
            ' This is awaited before the lookup fetch, so the lookup request is always issued
            ' after the update call has completed.
            Await AuditionProxy.UpdateAuditionToSyncAsync(True, Model)
            If LKAuditionViewModelCollection IsNot Nothing Then
                ' The lookup is fetched by the Audition key. If the reply fails or has no Model,
                ' the list is left unchanged, but the update above has already been sent.
                Dim ServerLKModelReplyContext = Await AuditionProxy.AuditionLookupItemAsync(Me.Audition)
                If ServerLKModelReplyContext.Success AndAlso ServerLKModelReplyContext.Model IsNot Nothing Then
                    Dim LKModel As LKAuditionModel = ServerLKModelReplyContext.Model
                    If Me.ItemModel.WasAdded Then
                        ' Returning here skips adding the entry. Nothing else follows in the
                        ' method, so it ends quietly.
                        If LKAuditionViewModelCollection.VMLK Is Nothing Then
                            Return
                        End If
                        Dim NewVMLK_ListItem As New LKAuditionViewModel With {.LKAuditionModel = LKModel}
                        LKAuditionViewModelCollection.VMLK.Add(NewVMLK_ListItem)

                        ' The new entry becomes the current lookup item right after it is
                        ' appended.
                        Await LKAuditionViewModelCollection.SetCurrentLKViewModelAsync(NewVMLK_ListItem)
                    Else
                        If LKAuditionViewModelCollection IsNot Nothing AndAlso LKAuditionViewModelCollection.VMLK IsNot Nothing Then
                            ' Entries are matched on Audition, and only the first match is used. A
                            ' modified audition with no entry in the list gets no entry added
                            ' here.
                            Dim ExistingVMLK_ListItem As LKAuditionViewModel = LKAuditionViewModelCollection.VMLK.Where(Function(a) a.LKAuditionModel.Audition = Me.Audition).FirstOrDefault
                            If ExistingVMLK_ListItem IsNot Nothing Then
                                ' The model on the existing view model is replaced instead of the
                                ' list item itself. This keeps the entry's identity and position
                                ' in VMLK.
                                ExistingVMLK_ListItem.LKAuditionModel = LKModel
                            End If
                        End If
                    End If

                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            'delete from the LK_ViewModel collection
            Dim SelectedLK_ViewModel As LKAuditionViewModel = Nothing
            If LKAuditionViewModelCollection IsNot Nothing Then
                ' The entry is removed from the list before the delete is sent to the proxy.
                SelectedLK_ViewModel = LKAuditionViewModelCollection.VMLK.Where(Function(a) a.LKAuditionModel.Audition = Me.Audition).FirstOrDefault
                Dim SelectedLKModel As BaseModel = If(SelectedLK_ViewModel Is Nothing, Nothing, SelectedLK_ViewModel.LKAuditionModel)
                LKAuditionViewModelCollection.VMLK.Remove(SelectedLK_ViewModel)

                ' VMFilteredLK is checked after the removal. If it is empty, the current item is
                ' cleared; otherwise SetSelectedAsync is called with -1.
                If LKAuditionViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKAuditionViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKAuditionViewModelCollection.SetSelectedAsync(-1)

                End If
            End If

            ' This call runs whether or not a collection was supplied or a matching entry was
            ' found.
            Await AuditionProxy.DeleteAuditionToSyncAsync(True, Me.Audition)
        End If

    End Function

    ''' <summary>
    ''' This overload has no lookup list. It builds the same snapshot and makes the same update and
    ''' delete proxy calls as the overload above.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(AuditionProxy As AuditionProxy) As Task

        If Me.ItemModel.WasAddedOrModified Then
            'create copy of ViewModel properties
            Dim Model As New AuditionModel With {
                    .Audition = Me.Audition,
                    .AuditionDsc = Me.AuditionDsc,
                    .AuditionCode = Me.AuditionCode,
                    .ServiceType = Me.ServiceType,
                    .StartDate = Me.StartDate,
                    .EndDate = Me.EndDate,
                    .AcademicYear = Me.AcademicYear,
                    .FullDsc = Me.FullDsc,
                    .Audience = Me.Audience,
                    .ActivitySection = Me.ActivitySection,
                    .ActivityLevel = Me.ActivityLevel,
                    .MinimumRequirements = Me.MinimumRequirements,
                    .Instructions = Me.Instructions,
                    .AgeFrom = Me.AgeFrom,
                    .AgeTo = Me.AgeTo,
                    .Cost = Me.Cost,
                    .LedgerCode = Me.LedgerCode,
                    .AuditionStatus = Me.AuditionStatus,
                    .VATCode = Me.VATCode,
                    .AdditionalInformationForm = Me.AdditionalInformationForm
                }
            Model.EvidenceRequired = Me.EvidenceRequired
            Model.EvidenceDsc = Me.EvidenceDsc
            Model.RequestExperience = Me.RequestExperience
            Model.RequestReason = Me.RequestReason
            Model.OpenDate = Me.OpenDate
            Model.CloseDate = Me.CloseDate
            Model.CourseStartDate = Me.CourseStartDate
            Model.AuditionResultForm = Me.AuditionResultForm
            Model.ImageExists = Me.ImageExists
            Model.Tags = Me.Tags
            Model.Archive = Me.Archive
            Await AuditionProxy.UpdateAuditionToSyncAsync(True, Model)
        ElseIf Me.ItemModel.WasDeleted Then
            Await AuditionProxy.DeleteAuditionToSyncAsync(True, Me.Audition)
        End If

    End Function


#End Region

End Class
