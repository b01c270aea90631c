' Saves an edited contact through ContactProxy and then keeps the contact lookup list and the sync
' store in step with what was saved. Save runs a fixed chain of steps: validate, run the
' before-update hook, write through the proxy, run the after-update hook, then call UpdateLKData
' and finally accept the model's changes. Any failed step ends the chain, and that step's reply is
' the one returned. UpdateLKData has two overloads. Both send the same change to the sync store,
' but only one also patches an in-memory lookup list. LoadLookups fills the business type lookup
' once per instance.
#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

#End Region

Partial Public Class ContactViewModel
    Inherits RecordCardBaseViewModel(Of ContactModel)

#Region " Constructors "

#End Region 'Constructors

#Region " Properties "

#End Region 'Properties

#Region " Methods "

    ''' <summary>
    ''' Each step runs only if the previous reply succeeded, so a failure anywhere skips every later
    ''' step.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim ServerReplyContext As ServerReplyContext
        ' If validation fails, the method returns at once and neither StartScreenUpdate nor
        ' EndScreenUpdate is called.
        ServerReplyContext = OKToSave()
        If ServerReplyContext.Success Then
            ' The second argument is passed as 0. EndScreenUpdate closes this on every path once
            ' validation has passed.
            StartScreenUpdate("Updating " & DisplayName, 0)

            'Call Function before the the Save code
            ServerReplyContext = Await BeforeUpdateUserCode()

            'Save Parent Record First, Update Database from Model through proxy
            If ServerReplyContext.Success Then
                Dim proxy As New ContactProxy
                ' An unchanged item is never sent to the proxy. In that case the reply returned is
                ' the one from BeforeUpdateUserCode.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' UpdateStages goes up before the proxy call and UpdateProgress goes up after
                    ' it, so the count counts one proxy update.
                    UpdateStages += 1
                    ServerReplyContext = Await proxy.UpdateContactAsync(ItemModel, False)
                    UpdateProgress += 1

                    If ServerReplyContext.Success Then

                        ' The collection is used only when the console's display container is
                        ' showing contact lookups. Otherwise it stays Nothing, and UpdateLKData
                        ' then does only the sync work.
                        Dim LKContactViewModelCollection As LKContactViewModelCollection
                        LKContactViewModelCollection = Nothing
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKContactViewModelCollection Then
                            LKContactViewModelCollection =
                                CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKContactViewModelCollection)
                        End If

                        'Call Function after the the Save code
                        ServerReplyContext = Await AfterUpdateUserCode()
                        If ServerReplyContext.Success Then
                            ' These steps run only after both the database write and the
                            ' after-update hook have succeeded.
                            Modified = False

                            'Need to update it from the server to update the Lookup Model and View Model
                            Await UpdateLKData(proxy, LKContactViewModelCollection)

                            If LKContactViewModelCollection IsNot Nothing Then
                                LKContactViewModelCollection.RefreshLookupList()
                            End If
                            RaisePropertyChanged("LKViewModel")

                            ' AcceptAllChanges is kept last because UpdateLKData, just above,
                            ' decides what to do from ItemModel's WasAdded, WasAddedOrModified and
                            ' WasDeleted state.
                            ItemModel.AcceptAllChanges()

                        End If

                    End If
                End If

            End If

            EndScreenUpdate()
        End If

        ' The value is the reply of the last step that ran, whether it succeeded or failed.
        Return ServerReplyContext

    End Function

    ''' <summary>
    ''' Used to Update the Lookup via the Proxy Layer and /or the View Model if a LKContactViewModelCollection is passed
    ''' </summary>
    Public Async Function UpdateLKData(ByVal ContactProxy As ContactProxy, ByVal LKContactViewModelCollection As LKContactViewModelCollection) As Task
        ' If the item was neither added nor modified nor deleted, the method does nothing.
        If ItemModel.WasAddedOrModified Then
            ' Every field is copied from the view model's current properties, so the sync store
            ' receives the values just saved.
            Dim syncContactModel = New syncContactModel With {
                .ContactID = ContactID,
                .ContactName = ContactName,
                .Individual = Individual,
                .Title = Title,
                .FirstName = FirstName,
                .MiddleName = MiddleName,
                .LastName = LastName,
                .KnownAs = KnownAs,
                .Email = Email,
                .WorkEmail = WorkEmail,
                .WebSiteURL = WebSiteURL,
                .LandLine1 = LandLine1,
                .LandLine2 = LandLine2,
                .Mobile1 = Mobile1,
                .Mobile2 = Mobile2,
                .AddressLine1 = AddressLine1,
                .AddressLine2 = AddressLine2,
                .Town = Town,
                .County = County,
                .PostCode = PostCode,
                .CountryCode = CountryCode,
                .CreatedDate = CreatedDate,
                .ActiveToDate = ActiveToDate,
                .ContactCategory = ContactCategory,
                .Notes = Notes,
                .ZendevioContactID = ZendevioContactID,
                .BusinessType = BusinessType,
                .Longitude = Longitude,
                .Latitude = Latitude,
                .BlockAllCommunication = BlockAllCommunication,
                .Tags = Tags,
                .Archive = Archive,
                .ArchivedDate = ArchivedDate,
                .AnonymisedDate = AnonymisedDate
            }

            ' The sync reply is not checked, so the lookup update below runs even if this call
            ' fails.
            Await ContactProxy.UpdateContactToSyncAsync(True, syncContactModel, False)

            'Update the Lookup Model and View Model
            If LKContactViewModelCollection IsNot Nothing Then
                ' The lookup item is read back from the server by ContactID rather than built
                ' locally, so the list shows the server's form of the record.
                Dim ServerLKModelReplyContext = Await ContactProxy.ContactLookupItemAsync(ContactID, False)
                If ServerLKModelReplyContext.Success AndAlso ServerLKModelReplyContext.Model IsNot Nothing Then
                    Dim newLKContactModel As LKContactModel = ServerLKModelReplyContext.Model
                    ' A new record is appended to vmLK. An existing record is patched in place by
                    ' swapping the model on the matching view model, which keeps that view model
                    ' object in the list.
                    If ItemModel.WasAdded Then
                        'Add the new Lookup Model and View Model
                        If LKContactViewModelCollection.vmLK IsNot Nothing Then
                            ' If vmLK is Nothing, the new lookup entry is silently not added.
                            LKContactViewModelCollection.vmLK.Add(New LKContactViewModel With {.LKContactModel = newLKContactModel})
                        End If
                    Else
                        'Update the Lookup Model and View Model
                        Dim oldLKContactViewModel = (From LKViewModel As LKContactViewModel In LKContactViewModelCollection.vmLK
                                                     Where LKViewModel.ID = ContactID).FirstOrDefault()
                        ' If no lookup entry has this ContactID, nothing is updated.
                        If oldLKContactViewModel IsNot Nothing Then
                            oldLKContactViewModel.LKContactModel = newLKContactModel
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            'Remove the current Lookup Model and View Model
            Dim oldLKContactViewModel As LKContactViewModel = Nothing
            Dim oldLKContactModel As LKContactModel
            If LKContactViewModelCollection IsNot Nothing Then
                ' The entry is removed from the in-memory list before the sync delete is sent,
                ' whatever that call then returns.
                oldLKContactViewModel = (From LKViewModel As LKContactViewModel In LKContactViewModelCollection.vmLK
                                         Where LKViewModel.ID = ContactID).FirstOrDefault
                If oldLKContactViewModel IsNot Nothing Then
                    oldLKContactModel = oldLKContactViewModel.LKContactModel
                    LKContactViewModelCollection.vmLK.Remove(oldLKContactViewModel)
                End If
            End If

            ' The delete is sent to the sync store even when no collection was passed or no
            ' matching entry was found.
            Await ContactProxy.DeleteContactToSyncAsync(True, ContactID, False)

        End If

    End Function

    ''' <summary>
    ''' Used to Update the Lookup via the Proxy Layer and not the View Model if no LKContactViewModelCollection is passed
    ''' </summary>
    Public Async Function UpdateLKData(ByVal ContactProxy As ContactProxy) As Task
        ' This overload does the same sync work as the one above but never touches a lookup list.
        ' It suits callers that have no LKContactViewModelCollection.
        If ItemModel.WasAddedOrModified Then
            Dim syncContactModel = New syncContactModel With {
                .ContactID = ContactID,
                .ContactName = ContactName,
                .Individual = Individual,
                .Title = Title,
                .FirstName = FirstName,
                .MiddleName = MiddleName,
                .LastName = LastName,
                .KnownAs = KnownAs,
                .Email = Email,
                .WorkEmail = WorkEmail,
                .WebSiteURL = WebSiteURL,
                .LandLine1 = LandLine1,
                .LandLine2 = LandLine2,
                .Mobile1 = Mobile1,
                .Mobile2 = Mobile2,
                .AddressLine1 = AddressLine1,
                .AddressLine2 = AddressLine2,
                .Town = Town,
                .County = County,
                .PostCode = PostCode,
                .CountryCode = CountryCode,
                .CreatedDate = CreatedDate,
                .ActiveToDate = ActiveToDate,
                .ContactCategory = ContactCategory,
                .Notes = Notes,
                .ZendevioContactID = ZendevioContactID,
                .BusinessType = BusinessType,
                .Longitude = Longitude,
                .Latitude = Latitude,
                .BlockAllCommunication = BlockAllCommunication,
                .Tags = Tags,
                .Archive = Archive,
                .ArchivedDate = ArchivedDate,
                .AnonymisedDate = AnonymisedDate
            }

            ' As in the other overload, the reply is not checked.
            Await ContactProxy.UpdateContactToSyncAsync(True, syncContactModel, False)

        ElseIf ItemModel.WasDeleted Then
            'Remove the current Lookup Model and View Model
            Await ContactProxy.DeleteContactToSyncAsync(True, ContactID, False)

        End If

    End Function

    ''' <summary>
    ''' This method always returns True, even if the server call fails.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the first await, so a second call made while this one is
            ' still loading returns at once instead of loading again.
            LookupsLoaded = True

            Dim ServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKBusinessTypeModel)
            Dim businessTypeProxy = New BusinessTypeProxy
            ' Because of ConfigureAwait(False), the code after this line may run off the caller's
            ' synchronization context. That includes the assignments and property-change
            ' notifications below.
            ServerLKModelListReplyContext = Await businessTypeProxy.BusinessTypeLookupAsync("", False).ConfigureAwait(False)
            Dim LKBusinessTypeViewModelList As New List(Of LKBusinessTypeViewModel)
            If ServerLKModelListReplyContext.Success Then
                For Each LKBusinessTypeModel As LKBusinessTypeModel In ServerLKModelListReplyContext.ModelList
                    Dim lkvm = New LKBusinessTypeViewModel
                    lkvm.LKBusinessTypeModel = LKBusinessTypeModel
                    LKBusinessTypeViewModelList.Add(lkvm)
                Next
                ' The list is replaced as a whole rather than added to, so each load leaves
                ' exactly the server's items.
                BusinessTypeLK = LKBusinessTypeViewModelList
            Else
                ' On failure an empty list is assigned instead of Nothing, so anything bound to
                ' BusinessTypeLK still gets a list.
                BusinessTypeLK = New List(Of LKBusinessTypeViewModel)
            End If

            ' Both notifications are raised on either path, so bindings re-read the list and the
            ' display name after a load.
            RaisePropertyChanged("AvailableBusinessTypeLK")
            RaisePropertyChanged("BusinessType_DisplayName")

            RaisePropertyChanged("BusinessType_DisplayName")

        End If

        Return True

    End Function

#End Region 'Methods

End Class
