Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class ContactViewModel
    Inherits RecordCardBaseViewModel(Of ContactModel)

#Region " PS5 "

#Region " Contact Associations "

    ''' <summary>
    ''' Loads the lookups required to work with the association observable controls.
    ''' </summary>
    ''' <remarks></remarks>
    Private Async Function LoadContactAssociationLookupsAsync() As Task(Of ServerReplyContext)

        ' Ensure that we have the ContactAssociationsViewModel
        If (Me.ContactAssociationViewModelCollection Is Nothing) Then
            ' An individual gets a Child-type collection filled from its parent lookups; any other
            ' contact gets the reverse pairing.
            If (Me.Individual) Then
                Me.ContactAssociationViewModelCollection = New ContactAssociationViewModelCollection With {.ContactAssociationType = ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Child, .ParentRecordCardViewModel = Me}
                ' The collection is already assigned at this point, so if this fetch fails it is
                ' cleared again, and a later call runs the whole block, including LoadLookups and
                ' the SelectedAction wiring.
                Dim parentContactLookupItemProxyReplyContext = Await Me.ContactAssociationViewModelCollection.GetParentContactLookupItems(Me.ID)
                If Not (parentContactLookupItemProxyReplyContext.Success) Then
                    Me.ContactAssociationViewModelCollection = Nothing
                    BaseViewModel.DisplayErrorMessage("Get Associations", parentContactLookupItemProxyReplyContext.ErrorContext, Nothing)
                    Return parentContactLookupItemProxyReplyContext.ToServerReplyContext
                Else
                    Me.RaisePropertyChanged("ContactAssociationViewModelCollection")
                End If
            Else
                Me.ContactAssociationViewModelCollection = New ContactAssociationViewModelCollection With {.ContactAssociationType = ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent, .ParentRecordCardViewModel = Me}
                Dim childContactLookupItemProxyReplyContext = Await Me.ContactAssociationViewModelCollection.GetChildContactLookupItems(Me.ID)
                If Not (childContactLookupItemProxyReplyContext.Success) Then
                    Me.ContactAssociationViewModelCollection = Nothing
                    BaseViewModel.DisplayErrorMessage("Get Associations", childContactLookupItemProxyReplyContext.ErrorContext, Nothing)
                    Return childContactLookupItemProxyReplyContext.ToServerReplyContext
                Else
                    Me.RaisePropertyChanged("ContactAssociationViewModelCollection")
                End If
            End If
            ' Load them lookups
            Await Me.ContactAssociationViewModelCollection.LoadLookups()

            ' Wire up the ContactAssociation selection event
            Me.ContactAssociationViewModelCollection.SelectedAction = AddressOf Me.DisplayRelatedContact
        End If

        ' Return Success
        Return New ServerReplyContext

    End Function

#End Region

#Region " Zendevio Operations "

    ''' <summary>
    ''' Loads the Contact from the Zendevio Service based on the Model's
    ''' Zendevio Unique reference.
    ''' </summary>
    ''' <remarks></remarks>
    Public Async Function GetZendevioDetails() As Task(Of ServerReplyContext)

        ' Create Function Return Value
        Dim ServerReplyContext As New ServerReplyContext

        ' See if Zendevio Contact needs loading
        If (Me.ZendevioContactID.HasValue) Then

            ' Create the Proxy
            Dim ZendevioADProxy As New ZendevioADProxy

            ' Load The Zendevio Details
            Dim zendevioContactModelReplyContext = Await ZendevioADProxy.GetUserByIDAsync(Me.ZendevioContactID.Value, ZendevioEnums.ZendevioContactReadEnum.Msg_ZendevioContactRead_All)

            ' Ensure that we have a result
            If Not (zendevioContactModelReplyContext.Success) Then
                ' Only a failure whose message contains this exact text is treated as a deleted
                ' account. The match is case-sensitive, so any other wording takes the error path
                ' below.
                If (zendevioContactModelReplyContext.ErrorContext.Message.IndexOf("does not exist") >= 0) Then
                    BaseViewModel.DisplayMessage("Get Zendevio Details", "The associated Zendevio Account will be removed as it no longer exists")
                    ' Clearing the ID and the model drops the link. The method then carries on and
                    ' returns the ZendevioAccessViewModel load result, so this case reports success
                    ' if that load succeeds.
                    Me.ZendevioContactID = Nothing
                    Me.ZendevioContactModel = Nothing
                Else
                    BaseViewModel.DisplayErrorMessage("Get Zendevio Details", zendevioContactModelReplyContext.ErrorContext.Message)
                    ServerReplyContext.Success = False
                    ' The fields are copied into a new ErrorContext so the caller gets the failure
                    ' details. ZendevioAccessViewModel is not loaded on this path.
                    ServerReplyContext.ErrorContext = New ErrorContext With {.AdditionalInformation = zendevioContactModelReplyContext.ErrorContext.AdditionalInformation, .Message = zendevioContactModelReplyContext.ErrorContext.Message, .MethodName = zendevioContactModelReplyContext.ErrorContext.MethodName, .StackTrace = zendevioContactModelReplyContext.ErrorContext.StackTrace}
                    Return ServerReplyContext
                End If
            Else
                ' Set the Zendevio Contact Model
                Me.ZendevioContactModel = zendevioContactModelReplyContext.Model
            End If

        End If

        ' Load the Zendevio ViewModels
        ServerReplyContext = Await Me.ZendevioAccessViewModel.Load(Me.ZendevioContactModel, Me)

        ' Return Result
        Return ServerReplyContext

    End Function

#End Region

#Region " LK "

    ''' <summary>
    ''' Reloads only when nothing is loaded yet or the ID differs. A failed lookup shows a message,
    ''' leaves the existing view model in place and raises no error to the caller.
    ''' </summary>
    Public Async Function EnsureLKLoaded(ByVal ContactID As Guid) As Task

        ' Check to see if the ID has changed, or if the LKViewModel is Nothing
        If Me.LKContactViewModel Is Nothing OrElse Me.LKContactViewModel.ID <> ContactID Then

            ' Load it here
            Dim ContactProxy As New ContactProxy
            Dim ServerLKModelReplyContext = Await ContactProxy.ContactLookupItemAsync(ContactID, False)
            If Not (ServerLKModelReplyContext.Success) Then
                BaseViewModel.DisplayErrorMessage("Lookup Pupil", ServerLKModelReplyContext.ErrorContext, Nothing)
            Else
                Me.LKViewModel = New LKContactViewModel With {.LKContactModel = ServerLKModelReplyContext.Model}
            End If
        End If

    End Function

#End Region

#End Region

    ''' <summary>
    ''' A chosen association row opens the contact on its other side in a record card window of
    ''' its own.
    ''' </summary>
    Private Async Sub DisplayRelatedContact(Association As ContactAssociationViewModel)
        If Association Is Nothing Then Exit Sub
        Dim RelatedID As Guid = If(Association.ContactID = ID, Association.ChildContactID, Association.ContactID)
        If RelatedID = Guid.Empty Then Exit Sub
        Dim Related As New ContactViewModel
        Dim Reply As ServerReplyContext = Await Related.GetItemAsync(RelatedID)
        If Not Reply.Success Then
            DisplayErrorMessage("Display Related Contact", Reply.ErrorContext, Nothing)
            Exit Sub
        End If
        Dim ViewLoader As IViewLoader = Bootstrapper.Resolve(GetType(IViewLoader))
        Dim Container As New SingleDisplayContainerViewModel With {.DisplayPanelCollectionViewModel = New DisplayPanelCollectionViewModel}
        Container.DisplayPanelCollectionViewModel.AddPanel(ViewLoader.GetMenuItemRecordCardView("Contact"), Related)
        ViewLoader.DisplayRecordCardWindow("Contact", Container)
    End Sub

End Class
