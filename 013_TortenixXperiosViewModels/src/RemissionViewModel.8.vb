' Saves an edited remission and keeps the lookup list and sync store in step with it.
' SaveDataAsync runs the before-process hook first. Only when the item has pending changes does it
' run the before-update hook, send the model through RemissionProxy, run the after-update hook,
' clear Modified, push the change on through UpdateLKDataAsync, refresh the lookup collection and
' accept the model's changes. Both UpdateLKDataAsync overloads build a RemissionModel from this
' view model's own properties and send it to sync, or send a delete by the Remission key. The
' two-argument overload also adds, replaces or removes the matching entry in the lookup
' collection.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client

Partial Public Class RemissionViewModel


       Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

           ' The before-process hook can stop the save, and its failed reply is handed back to the
           ' caller unchanged.
           Dim CheckReply = Await BeforeUpdateProcessUserCodeAsync()
           If (CheckReply.Success = False) Then Return CheckReply

           Dim Proxy As New RemissionProxy(UseMaster, False)

           If (ItemModel.IsAddedOrModifiedOrDeleted) Then
               CheckReply = Await BeforeUpdateUserCodeAsync()
               ' UpdateStages and UpdateProgress each rise by one around the proxy update.
               UpdateStages = UpdateStages + 1

               CheckReply = Await Proxy.UpdateRemissionModelAsync(ItemModel)
               UpdateProgress = UpdateProgress + 1
               ' A failed proxy update returns before Modified is cleared and before
               ' AcceptAllChanges, so the item keeps its pending state and can be saved again.
               If (CheckReply.Success = False) Then Return CheckReply

               CheckReply = Await AfterUpdateUserCodeAsync()

               If (CheckReply.Success = False) Then Return CheckReply
               Modified = False

               'Update the LK
               Dim LKVM As LKRemissionViewModelCollection = Nothing
               ' The display container's lookup collection is used only when it is the remission
               ' type; otherwise LKVM stays Nothing and UpdateLKDataAsync only sends the change to
               ' sync.
               If (TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKRemissionViewModelCollection) Then
                   LKVM = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKRemissionViewModelCollection)
               End If
               ' This runs before AcceptAllChanges and reads the item's added, modified or deleted
               ' state to decide which sync call to make.
               Await UpdateLKDataAsync(Proxy, LKVM)
               If LKVM IsNot Nothing Then LKVM.RefreshLookupList()

               'Update changes in the app@lookup forms
               RaisePropertyChanged(NameOf(LKViewModel))

               'Commit changes to the data model, since everything in the sync has been successful
               ItemModel.AcceptAllChanges()

           End If

           ' When there were no changes, CheckReply still holds the successful before-process
           ' reply, so the after-process hook runs anyway.
           If (CheckReply.Success) Then
               CheckReply = Await AfterUpdateProcessUserCodeAsync()
           End If

           Return CheckReply

       End Function


       ''' <summary>
       ''' Updates the LK data, to reflect changes in the model, including the ItemModel
       ''' </summary>
       ''' <param name="LKRemissionViewModelCollection"></param>
       ''' <returns></returns>
       Public Overloads Async Function UpdateLKDataAsync(RemissionProxy As RemissionProxy,
                                                          LKRemissionViewModelCollection As LKRemissionViewModelCollection) As Task

           'This update is both replacing and removing items

           'First Process Added or Modified Items
           If (ItemModel.WasAddedOrModified) Then

               Dim LKModelWithChildren As LKRemissionModel = Nothing
               ' The sync record is copied from this view model's properties rather than passed as
               ' ItemModel itself.
               Dim RemissionModel As New RemissionModel With
                   {
                       .Remission    = Remission,
                       .RemissionDsc = RemissionDsc,
                       .RemissionFullDsc = RemissionFullDsc,
                       .RemissionType = RemissionType,
                       .RemissionValue = RemissionValue,
                       .AvailableOnline = AvailableOnline,
                       .AvailableForSchoolsPortal = AvailableForSchoolsPortal,
                       .RequestEvidence = RequestEvidence,
                       .Funding = Funding,
                       .ServiceTypeCategoryGroup = ServiceTypeCategoryGroup,
                       .ServiceType = ServiceType,
                       .FromSchoolYear = FromSchoolYear,
                       .ToSchoolYear = ToSchoolYear,
                       .Archive = Archive
                   }


               ' The sync update is sent before the collection check below, so it happens even
               ' when there is no lookup collection.
               Dim DBReply = Await RemissionProxy.UpdateRemissionToSyncAsync(True, RemissionModel)

               If LKRemissionViewModelCollection Is Nothing Then Return

               '2. Get the reflected LK Item 
               Dim LKReply = Await RemissionProxy.RemissionLookupItemAsync(Remission)
               ' The lookup item is read back by its Remission key so the collection gets the
               ' server's version with its children; if the read fails or returns no model, the
               ' collection is left as it was.
               If LKReply.Success AndAlso Not LKReply.Model Is Nothing Then

                   LKModelWithChildren = LKReply.Model


                   'Add the old fashion way (use the MainVM collections)
                   If ItemModel.WasAdded Then

                       ' A new item is appended to VMLK and made the current lookup entry; nothing
                       ' happens when VMLK is Nothing.
                       If LKRemissionViewModelCollection.VMLK IsNot Nothing Then

                           Dim LKVM As New LKRemissionViewModel With
                           {
                               .LKRemissionModel = LKModelWithChildren
                           }
                           LKRemissionViewModelCollection.VMLK.Add(LKVM)
                           Await LKRemissionViewModelCollection.SetCurrentLKViewModelAsync(LKVM)

                       End If

                   Else
                       '3. Update The VM collection
                       If LKRemissionViewModelCollection IsNot Nothing AndAlso LKRemissionViewModelCollection.VMLK IsNot Nothing Then

                           ' For a modified item, the first entry whose ID equals Remission has
                           ' its model replaced in place; if no entry matches, the collection is
                           ' unchanged.
                           Dim lkVM As LKRemissionViewModel = LKRemissionViewModelCollection.VMLK.
                              Where(Function(f) f.ID = Remission).
                              FirstOrDefault

                           If lkVM IsNot Nothing Then
                               lkVM.LKRemissionModel = LKModelWithChildren
                           End If

                       End If

                   End If

               End If
           ElseIf ItemModel.WasDeleted Then

               '1. Get the LK Item
               Dim lkVM As LKRemissionViewModel = Nothing

               '2. Get the old list first
               If LKRemissionViewModelCollection IsNot Nothing Then

                   ' The entry is found by its ID before it is removed from the collection.
                   lkVM = LKRemissionViewModelCollection.VMLK.
                              Where(Function(f) f.ID = Remission).
                              FirstOrDefault
                   Dim lkmodel = lkVM?.LKRemissionModel
                   '3. Remove the record
                   LKRemissionViewModelCollection.VMLK.Remove(lkVM)

                   '4. Update the current LK Item 
                   If LKRemissionViewModelCollection.VMFilteredLK.Count = 0 Then
                       ' Once removal leaves the filtered view empty, no lookup entry can be
                       ' current, so the current item is cleared.
                       Await LKRemissionViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                   Else
                       'Keep to the same record index
                       Await LKRemissionViewModelCollection.SetSelectedAsync(-1)
                   End If

               End If

               ' The delete is sent to sync after the local removal, and also when no lookup
               ' collection was passed.
               Dim DBReply = Await RemissionProxy.DeleteRemissionToSyncAsync(True, Remission)


           End If

       End Function

       ''' <summary>
       ''' Sends the same sync record or delete as the other overload but does not touch any lookup
       ''' collection.
       ''' </summary>
       Public Overloads Async Function UpdateLKDataAsync(RemissionProxy As RemissionProxy) As Task

           ' An item that is neither added, modified nor deleted sends nothing.
           If ItemModel.WasAddedOrModified Then

               Dim RemissionModel As New RemissionModel With
                   {
                       .Remission = Remission,
                       .RemissionDsc = RemissionDsc,
                       .RemissionFullDsc = RemissionFullDsc,
                       .RemissionType = RemissionType,
                       .RemissionValue = RemissionValue,
                       .AvailableOnline = AvailableOnline,
                       .AvailableForSchoolsPortal = AvailableForSchoolsPortal,
                       .RequestEvidence = RequestEvidence,
                       .Funding = Funding,
                       .ServiceTypeCategoryGroup = ServiceTypeCategoryGroup,
                       .ServiceType = ServiceType,
                       .FromSchoolYear = FromSchoolYear,
                       .ToSchoolYear = ToSchoolYear,
                       .Archive = Archive
                   }

               Dim DBReply = Await RemissionProxy.UpdateRemissionToSyncAsync(True, RemissionModel)


           ElseIf ItemModel.WasDeleted Then

               Dim DBReply = Await RemissionProxy.DeleteRemissionToSyncAsync(True, Remission)

           End If


       End Function


   End Class
