Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds one BookingConsentViewModel per consent record. In dependency mode the request
''' connection lookups are read from the parent view model and are never fetched here.
''' </summary>
Public Class BookingConsentViewModelCollection
  Inherits ListBaseViewModelCollection(Of BookingConsentViewModel)

#Region " Constructors "

  ''' <summary>
  ''' IsDependancyViewModel defaults to True, so a collection built without that argument relies
  ''' on its parent for lookups. InitialiseViewModel runs last, after the root and parent have
  ''' been set.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    Call Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ComplexViewModel = False

    Call Me.InitialiseViewModel()
  End Sub

#End Region ' Constructors

#Region " Properties "

  ''' <summary>
  ''' Each column label uses the user's own label when one exists, and otherwise the language
  ''' string for the same key with the English text as the default.
  ''' </summary>
  Public ReadOnly Property BookingConsent_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("BookingConsent", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("BookingConsent", "Booking Consent")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property BookingID_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("BookingID", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("BookingID", "Booking ID")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property BookingPupil_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("BookingPupil", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("BookingPupil", "Booking Pupil")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentDate1_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentDate1", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentDate2_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentDate2", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentDate3_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentDate3", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentDate4_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentDate4", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentDate5_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentDate5", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentDate6_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentDate6", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentGiven1_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentGiven1", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentGiven2_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentGiven2", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentGiven3_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentGiven3", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentGiven4_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentGiven4", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentGiven5_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentGiven5", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentGiven6_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentGiven6", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentToEmailGiven_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentToEmailGiven", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentToEmailGiven", "Consent To Email Given")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentToMailGiven_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentToMailGiven", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentToMailGiven", "Consent To Mail Given")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentToPhoneGiven_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentToPhoneGiven", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentToPhoneGiven", "Consent To Phone Given")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentToShareToPartners_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentToShareToPartners", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentToShareToPartners", "Consent To Share To Partners")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property ConsentToSMSGiven_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ConsentToSMSGiven", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ConsentToSMSGiven", "Consent To SMSGiven")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

  Public ReadOnly Property RequestConnectionID_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not Me.UserGetLabelDsc("RequestConnectionID", LabelDsc) Then
        Return XperiosLanguage.GetLanguageString("RequestConnectionID", "Request Connection ID")
      Else
        Return LabelDsc
      End If
    End Get
  End Property

#Region " Update Stages "

  Public Sub IncrementUpdateStages()
    If Me.RootViewModel Is Nothing Then Return

    ' This adds only one stage per collection, however many items are dirty, which matches the
    ' single UpdateProgress step in UpdateListAsync. The test here is
    ' IsAddedOrModifiedOrDeleted, while UpdateListAsync selects items by
    ' IsUpdateRequired(ObjectStateAction).
    If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then Me.RootViewModel.UpdateStages += 1
  End Sub

#End Region ' Update Stages

#End Region ' Properties

#Region " Server Interface "

#Region " Lookup Properites "

  Public Property RequestConnectionLK As List(Of LKRequestConnectionViewModel)
    Get
      If Me.IsDependancyViewModel Then
        ' In dependency mode the getter returns the parent's "RequestConnectionLK" value, so a
        ' value assigned through the setter is stored but not returned.
        Return Me.ParentViewModel.GetValue(Of List(Of LKRequestConnectionViewModel))("RequestConnectionLK")
      Else
        Return m_RequestConnectionLK
      End If
    End Get
    Set(value As List(Of LKRequestConnectionViewModel))
      m_RequestConnectionLK = value
    End Set
  End Property

  ' Store the locally stored lookup list.
  Private m_RequestConnectionLK As List(Of LKRequestConnectionViewModel)


  Public ReadOnly Property AvailableRequestConnectionLK As List(Of LKRequestConnectionViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKRequestConnectionViewModel))("AvailableRequestConnectionLK")
      Else
        ' Only the non-dependency path filters, using the local list under the
        ' "RequestConnection" key.
        Return MyBase.FilterLookup(Of LKRequestConnectionViewModel)("RequestConnection", Me.RequestConnectionLK)
      End If
    End Get
  End Property

#End Region ' Lookup Properites

#Region " Database Calls "

  ''' <summary>
  ''' Get the Object using the supplied ID
  ''' </summary>
  ''' <param name="ID">The ID of the Row to be fetched.</param>
  ''' <remarks>Once the ID has been used to get the data, the list is replaced by a ViewModel for the returned Model.
  ''' 
  ''' This function will ensure that all Lookups are also populated against the new List.</remarks>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

    Dim rContext As ServerModelReplyContext(Of BookingConsentModel) = Await New BookingConsentProxy(Me.UseMaster, False).GetBookingConsentModelAsync(ID)
    ' If the fetch fails or returns no model, the current list is kept as it is and the reply is
    ' still returned to the caller.
    If rContext.Success AndAlso rContext.Model IsNot Nothing Then

      ' Set the model into the viewmodel.
      Me.VmList.Clear()

      Await New BookingConsentViewModel(Me, True, rContext.Model, Nothing, False).InitialiseDataloadAsync()

      ' Load lookups
      If Not Me.IsDependancyViewModel Then
        ' LoadLookupsAsync always returns True, so LookupsLoaded becomes True even when the
        ' lookup fetch failed.
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()
      End If

      Call Me.RaisePropertyChanged("VmList")
      Call Me.RaisePropertyChanged("VmFilteredList")

    End If

    Return rContext

  End Function

  ''' <summary>
  ''' Get the List using the supplied Parameters
  ''' </summary>
  ''' <param name="Offset">The Offset to start the retrieval from.</param>
  ''' <param name="Take">The Take to Take starting from the Offset.</param>
  ''' <remarks>The returned List of Models is loaded using LoadListAsync, clearing the current list when the Offset is 0.</remarks>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

    Dim rContext As ServerModelListReplyContext(Of BookingConsentModel)
    Using dbProxy = New BookingConsentProxy(Me.UseMaster, False)

      ' Fetch the list.
      rContext = Await dbProxy.GetBookingConsentModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

      ' Paging: Offset 0 replaces the list and any other offset appends to it. For example,
      ' Offset 0 with Take 50 loads the first page, and Offset 50 with Take 50 adds the next 50
      ' rows.
      Await Me.LoadListAsync(rContext, (Offset = 0))

      Return rContext.ToServerReplyContext

    End Using

  End Function

  ''' <summary>
  ''' Get the list of items for this viewmodelcollection filtered on FK
  ''' </summary>
  ''' <param name="BookingID">The FK of the Models to be fetched (linked to this root object).</param>
  ''' <param name="ClearList">Whether to clear the list before loading any other items (Control by caller for viewmodels that have more than one FK)</param>
  ''' <remarks>Once the FK has been used to retrieve the list of Models from the database, this function then calls its internal LoadListAsync.
  ''' 
  ''' This function will get a list of Child Objects.
  ''' 
  ''' It will ensure that all Lookups are also populated against the new List.</remarks>
  Public Async Function GetItemsByBookingIDAsync(BookingID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingConsentModel))

    Dim rContext As ServerModelListReplyContext(Of BookingConsentModel) = Await New BookingConsentProxy(Me.UseMaster, False).GetBookingConsentModelListByBookingIDAsync(BookingID)
    ' ClearList defaults to False here, while LoadListAsync defaults to True. A caller loading
    ' by this key alone must pass True, or the rows are added to whatever is already listed.
    Await Me.LoadListAsync(rContext, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return rContext

  End Function

  ''' <summary>
  ''' Get the list of items for this viewmodelcollection filtered on FK
  ''' </summary>
  ''' <param name="BookingPupil">The FK of the Models to be fetched (linked to this root object).</param>
  ''' <param name="ClearList">Whether to clear the list before loading any other items (Control by caller for viewmodels that have more than one FK)</param>
  ''' <remarks>Once the FK has been used to retrieve the list of Models from the database, this function then calls its internal LoadListAsync.
  ''' 
  ''' This function will get a list of Child Objects.
  ''' 
  ''' It will ensure that all Lookups are also populated against the new List.</remarks>
  Public Async Function GetItemsByBookingPupilAsync(BookingPupil As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingConsentModel))

    Dim rContext As ServerModelListReplyContext(Of BookingConsentModel) = Await New BookingConsentProxy(Me.UseMaster, False).GetBookingConsentModelListByBookingPupilAsync(BookingPupil)
    Await Me.LoadListAsync(rContext, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return rContext

  End Function

  ''' <summary>
  ''' Get the list of items for this viewmodelcollection filtered on FK
  ''' </summary>
  ''' <param name="RequestConnectionID">The FK of the Models to be fetched (linked to this root object).</param>
  ''' <param name="ClearList">Whether to clear the list before loading any other items (Control by caller for viewmodels that have more than one FK)</param>
  ''' <remarks>Once the FK has been used to retrieve the list of Models from the database, this function then calls its internal LoadListAsync.
  ''' 
  ''' This function will get a list of Child Objects.
  ''' 
  ''' It will ensure that all Lookups are also populated against the new List.</remarks>
  Public Async Function GetItemsByRequestConnectionIDAsync(RequestConnectionID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingConsentModel))

    Dim rContext As ServerModelListReplyContext(Of BookingConsentModel) = Await New BookingConsentProxy(Me.UseMaster, False).GetBookingConsentModelListByRequestConnectionIDAsync(RequestConnectionID)
    Await Me.LoadListAsync(rContext, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return rContext

  End Function

#End Region ' Database Calls

#Region " Load "

  ''' <summary>
  ''' Load the Model List into the Current List, optionally clearing the list before loading.
  ''' </summary>
  ''' <param name="ServerReply">The Results of the Call to the Database.</param>
  ''' <param name="ClearList">True to Clear the list, else False to append to the current list.</param>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of BookingConsentModel), Optional ClearList As Boolean = True) As Task

    ' A failed reply leaves the list and its bindings untouched, and no change notification is
    ' raised.
    If ServerReply.Success Then

      ' Clean the list
      If ClearList Then Me.VmList.Clear()

      ' Load the results
      For Each item In ServerReply.ModelList
        Await New BookingConsentViewModel(Me, True, item, Nothing, False).InitialiseDataloadAsync()
      Next

      Call Me.RaisePropertyChanged("VmList")
      Call Me.RaisePropertyChanged("VmFilteredList")

    End If

  End Function

  ''' <summary>
  ''' Load List of Dependant Items created by a Parent ViewModel with new List
  ''' </summary>
  ''' <param name="ItemList">The list of Items.</param>
  Public Async Function LoadDependantListAsync(ItemList As List(Of BookingConsentModel)) As Task

    ' Load the results
    For Each item In ItemList

      ' Try to find an existing ViewModel, ie. run in a loop when retrieving a child object
      Dim vm As BookingConsentViewModel = Me.VmList.Where(Function(x) x.BookingConsent = item.BookingConsent).FirstOrDefault
      ' Records are matched on the BookingConsent key, so reloading the same record replaces the
      ' model in the existing view model instead of adding a duplicate.
      If vm Is Nothing Then

        vm = New BookingConsentViewModel(Me, True, item, Nothing, False)

      Else

        vm.ItemModel = item

      End If

      Await vm.InitialiseDataloadAsync()
      ' Linked tables are loaded only on this dependant path; LoadListAsync initialises items
      ' without them.
      Await vm.GetLinkedTablesAsync()

    Next

  End Function

#End Region ' Load

#Region " Update "

  ''' <summary>
  ''' Update all Dirty models in the list
  ''' </summary>
  ''' <param name="ObjectStateAction">The object states of the models to be updated.</param>
  ''' <returns>The reply of the last call made.</returns>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

    Dim rContext As New ServerReplyContext

    Dim dbProxy = New BookingConsentProxy(Me.UseMaster, False)

    ' Find the ones that need updating.
    Dim models As List(Of BookingConsentModel) = (From x In Me.VmList
                                                  Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                                  Select x.ItemModel).ToList

    ' When nothing needs saving, no server call is made and no progress step is counted. The
    ' after-update processing below still runs for every item.
    If models.Count > 0 Then

      ' Save them...
      rContext = Await dbProxy.UpdateBookingConsentModelListAsync(models)
      ' A failed save returns before any after-update code or AcceptAllChanges runs, so every
      ' item keeps its dirty state.
      If Not rContext.Success Then Return rContext

      ' Process any additional code.
      For Each item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        ' This runs only for items that the save marked as added, modified or deleted. The first
        ' failure stops the remaining items.
        rContext = Await item.AfterUpdateUserCodeAsync()
        If Not rContext.Success Then Return rContext
      Next

      ' Update the RootViewModels update progress value.
      If Me.RootViewModel IsNot Nothing Then Me.RootViewModel.UpdateProgress += 1

    End If

    ' Run the after update processing of each model.
    For Each vm In Me.VmList

      ' Accept Child Changes...
      rContext = Await vm.AfterUpdateProcessUserCodeAsync()

      ' On failure this item's Modified flag is cleared and the method returns, so later items
      ' are skipped and no changes are accepted.
      If Not rContext.Success Then
        vm.Modified = False
        Return rContext
      End If
    Next

    ' Accept the changes.
    For Each vm In (From x In Me.VmList
                    Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      ' The query above is copied with ToList, so removing deleted items from VmList inside this
      ' loop does not break the enumeration.
      vm.ItemModel.AcceptAllChanges()

      ' Remove the item from the list. It's gone.
      If vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
        Me.VmList.Remove(vm)
      End If

    Next

    ' This returns the last reply received. When nothing was saved it is the reply from the last
    ' item's after-update processing, or the empty context when the list has no items.
    Return rContext

  End Function

#End Region ' Update

#End Region ' Server Interface

#Region "IXperiosViewModel"

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    ' Lookups load only once per collection until LookupsLoaded is reset. In dependency mode
    ' this just sets the flag, because the parent supplies the lists.
    If Not Me.LookupsLoaded Then

      ' If not in charge of lookups, then relay up the chain.
      If Not Me.IsDependancyViewModel Then

        Dim rContext As ServerLKModelListReplyContext(Of LKRequestConnectionModel) = Await New RequestConnectionProxy(Me.UseMaster, False).RequestConnectionLookupAsync("")
        Dim modList As New List(Of LKRequestConnectionViewModel)
        If rContext.Success Then
          For Each model In rContext.ModelList
            modList.Add(New LKRequestConnectionViewModel() With {.LKRequestConnectionModel = model})
          Next
          Me.RequestConnectionLK = modList
        Else
          ' A failed fetch leaves an empty list instead of Nothing, so bound lookups stay
          ' usable. The collection is still marked as loaded, so the fetch is not retried.
          Me.RequestConnectionLK = New List(Of LKRequestConnectionViewModel)
        End If
        Call Me.RaisePropertyChanged("AvailableRequestConnectionLK")
        ' The display name depends on the lookup list, so bindings must re-read it once the list
        ' is replaced.
        Call Me.RaisePropertyChanged("RequestConnectionID_DisplayName")

      End If
      Me.LookupsLoaded = True
    End If

    ' All loaded, so return true.
    Return True

  End Function

#End Region ' IXperiosViewModel

End Class
