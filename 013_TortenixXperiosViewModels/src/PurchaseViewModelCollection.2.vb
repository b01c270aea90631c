Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Collections.Concurrent


Partial Public Class PurchaseViewModelCollection
    Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

    '##############################################################################
    '### Code to save back to the database
    '### This example already exists as an Asynchronous call and therefore 
    '### you do not need to create additional Asynchronous calls unless you want to run other threads
    '##############################################################################

    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        '### Create the Default response to return (the error variable will be populated when required
        '### Create a Client Proxy as we are Updating the database and pass in the Master UseMaster settings 
        '### to tell the server if it is to run in Master or Replica database mode
        Dim ServerReplyContext As New ServerReplyContext()
        Dim Proxy As New PurchaseProxy(Me.UseMaster, False)
        ' These lists are filled only when at least one modified item exists. Otherwise they
        ' stay empty and neither sync call is made.
        Dim UpdatePurchaseModelList As New List(Of PurchaseModel)
        Dim DeletePurchaseIDList As New List(Of System.Guid)

        '############################################      
        '### Run the Before Server Process Code
        For Each vm In Me.VmList
            ' The first failure stops the whole save before anything reaches the server. The
            ' items after it are not processed.
            ServerReplyContext = Await vm.BeforeUpdateProcessUserCodeAsync()
            If ServerReplyContext.Success = False Then
                Return ServerReplyContext
            End If
        Next

        '############################################      
        '### Run the Before Server Process Code for individual items
        For Each vm In Me.VmList.Where(Function(x) x.Modified = True)
            ServerReplyContext = Await vm.BeforeUpdateUserCodeAsync()
            If ServerReplyContext.Success = False Then
                Return ServerReplyContext
            End If
        Next

        '############################################      
        '### We will only send back to the server the PurchaseModel List as this list is used by both
        '### the Server and the Client. Therefore if the server property changes then you dont need to 
        '### update your Websites unless you need to change something there.

        '########################################
        '### Get a list of PurchaseModels items
        '### Filter by the Modified=True as we only want to update the items which have changed
        Dim UpdatePurchaseList As List(Of PurchaseModel) =
        (Me.VmList.Where(
        Function(PurchaseViewModel) PurchaseViewModel.Modified = True) _
        .Select(Function(PurchaseViewModel) PurchaseViewModel.ItemModel)).ToList

        '########################################
        '### Check whether there are items to send back to the server
        If UpdatePurchaseList.Count > 0 Then

            '########################################
            '### Send the object back to the server for processing
            '### If there are items in the list then lets attempt to update them
            '### The Server will determine if the items are Unmodified, Modified or New 
            ServerReplyContext = Await Proxy.UpdatePurchaseModelListAsync(UpdatePurchaseList)
            ' If the main save fails, the method returns before the lookup refresh, the sync
            ' calls, the after-update code and the progress step.
            If ServerReplyContext.Success = False Then
                Return ServerReplyContext
            End If

            '############################################      
            '### Start of the Update Logic for the extended Purchase Model

            '########################################
            '### Get a list of PurchaseViewModel items which were added or modified
            If ServerReplyContext.Success Then

                For Each PurchaseViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    ' This makes one server call for each added or modified item, after the
                    ' main save. If the call fails or returns no model, the error is not
                    ' returned and the old LKPurchaseModel is kept.
                    Dim LKPurchaseServerReplyContext = Await Proxy.PurchaseLookupItemAsync(PurchaseViewModel.PurchaseID)
                    If LKPurchaseServerReplyContext.Success = True AndAlso PurchaseViewModel.LKPurchaseViewModel IsNot Nothing AndAlso LKPurchaseServerReplyContext.Model IsNot Nothing Then
                        PurchaseViewModel.LKPurchaseViewModel.LKPurchaseModel = LKPurchaseServerReplyContext.Model
                    End If
                Next

            Else
                Return ServerReplyContext
            End If

            '### End of the Update Logic for the extended Purchase Model
            '############################################      

            '############################################      
            '### Start of the Update Logic for the extended User Code Version of the
            '### Purchase Model (Equavilant to a Join Table in other development project types) 

            '########################################
            '### Get a list of PurchaseModels items
            '### Filter as we only want to save changes in the extended User Code Version PurchaseModels
            For Each PurchaseViewModel In Me.VmList.Where(Function(x) x.LKPurchaseViewModel IsNot Nothing AndAlso x.LKPurchaseViewModel.ModifyProperties = True)
                If PurchaseViewModel.LKPurchaseViewModel IsNot Nothing AndAlso PurchaseViewModel.LKPurchaseViewModel.ModifyProperties Then
                    ' Added or modified items are sent in full. Deleted items are sent by
                    ' PurchaseID only, and items that are neither are skipped.
                    If PurchaseViewModel.ItemModel.IsAddedOrModified Then
                        '### Create a new PurchaseModel object to send the extended values
                        Dim PurchaseItemModel As New PurchaseModel
                        ' A new PurchaseModel is built from the view model's properties
                        ' instead of sending ItemModel. Any PurchaseModel property not copied
                        ' in this list is sent with its default value, so new properties must
                        ' be added here too.
                        PurchaseItemModel.PurchaseID = PurchaseViewModel.PurchaseID
                        PurchaseItemModel.ApplicationDateTime = PurchaseViewModel.ApplicationDateTime
                        PurchaseItemModel.OfferDate = PurchaseViewModel.OfferDate
                        PurchaseItemModel.StartDate = PurchaseViewModel.StartDate
                        PurchaseItemModel.FinishDate = PurchaseViewModel.FinishDate
                        PurchaseItemModel.ServiceType = PurchaseViewModel.ServiceType
                        PurchaseItemModel.Notes = PurchaseViewModel.Notes
                        PurchaseItemModel.PupilID = PurchaseViewModel.PupilID
                        PurchaseItemModel.AdditionalInformationForm = PurchaseViewModel.AdditionalInformationForm
                        PurchaseItemModel.AdditionalInformationXML = PurchaseViewModel.AdditionalInformationXML
                        PurchaseItemModel.ResourceGroup = PurchaseViewModel.ResourceGroup
                        PurchaseItemModel.ResourceType = PurchaseViewModel.ResourceType
                        PurchaseItemModel.Quantity = PurchaseViewModel.Quantity
                        PurchaseItemModel.Booker = PurchaseViewModel.Booker
                        PurchaseItemModel.Debtor = PurchaseViewModel.Debtor
                        PurchaseItemModel.ActivityRate = PurchaseViewModel.ActivityRate
                        PurchaseItemModel.DiscountDsc = PurchaseViewModel.DiscountDsc
                        PurchaseItemModel.Discount = PurchaseViewModel.Discount
                        PurchaseItemModel.VATCode = PurchaseViewModel.VATCode
                        PurchaseItemModel.Narrative = PurchaseViewModel.Narrative
                        PurchaseItemModel.Status = PurchaseViewModel.Status
                        PurchaseItemModel.Tags = PurchaseViewModel.Tags
                        PurchaseItemModel.AcademicYear = PurchaseViewModel.AcademicYear
                        PurchaseItemModel.Term1InvoiceLineID = PurchaseViewModel.Term1InvoiceLineID
                        PurchaseItemModel.Term2InvoiceLineID = PurchaseViewModel.Term2InvoiceLineID
                        PurchaseItemModel.Term3InvoiceLineID = PurchaseViewModel.Term3InvoiceLineID
                        PurchaseItemModel.Term4InvoiceLineID = PurchaseViewModel.Term4InvoiceLineID
                        PurchaseItemModel.Term5InvoiceLineID = PurchaseViewModel.Term5InvoiceLineID
                        PurchaseItemModel.Term6InvoiceLineID = PurchaseViewModel.Term6InvoiceLineID
                        PurchaseItemModel.DeliveryOffered = PurchaseViewModel.DeliveryOffered
                        PurchaseItemModel.DeliveryRequired = PurchaseViewModel.DeliveryRequired
                        UpdatePurchaseModelList.Add(PurchaseItemModel)
                    ElseIf PurchaseViewModel.ItemModelBase.IsDeleted Then
                        DeletePurchaseIDList.Add(PurchaseViewModel.PurchaseID)
                    End If
                End If
            Next

            ' Save back the changed items
            If UpdatePurchaseModelList.Count > 0 Then
                ServerReplyContext = Await Proxy.UpdatePurchaseListToSyncAsync(True, UpdatePurchaseModelList)
                If ServerReplyContext.Success = False Then
                    Return ServerReplyContext
                End If
            End If

            ' Process items which need to be deleted
            If DeletePurchaseIDList.Count > 0 Then
                ' Deletes are sent only after the updates above have succeeded. If the delete
                ' call fails, the updates already sent to the server stay saved.
                ServerReplyContext = Await Proxy.DeletePurchaseListToSyncAsync(True, DeletePurchaseIDList)
                If ServerReplyContext.Success = False Then
                    Return ServerReplyContext
                End If
            End If

            '############################################      
            '### End of the Update Logic for the extended User Code Version of the
            '### Purchase Model (Equavilant to a Join Table in other development project types) 

            '############################################      
            '### Run the After Server Process code for individual items
            For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ' This runs only when every server write above succeeded, and only for items
                ' the model reports as added, modified or deleted.
                ServerReplyContext = Await vm.AfterUpdateUserCodeAsync()
                If ServerReplyContext.Success = False Then
                    Return ServerReplyContext
                End If
            Next
            ' Progress goes up by one per call, and only when at least one modified item was
            ' sent.
            If Me.RootViewModel IsNot Nothing Then Me.RootViewModel.UpdateProgress += 1

        End If

        '############################################      
        '### Run the After Server Process Code
        For Each vm In Me.VmList
            ' This runs for every item, even when nothing was sent to the server.
            ServerReplyContext = Await vm.AfterUpdateProcessUserCodeAsync()
            If ServerReplyContext.Success = False Then
                vm.Modified = False
                Return ServerReplyContext
            End If
        Next

        '############################################      
        '### Check if there are any items which have been added then reset their Modified properties 
        For Each vm In Me.VmList.Where(Function(x) x.Modified = True).ToList
            vm.ItemModel.AcceptAllChanges()
            ' The state is read after AcceptAllChanges, so deleted items are dropped from
            ' VmList. Other changed items stay in the list.
            If vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Me.VmList.Remove(vm)
            End If
        Next

        ' This returns the last reply that was assigned. When no step ran, it is the context
        ' created at the start of the method.
        Return ServerReplyContext
    End Function

End Class
