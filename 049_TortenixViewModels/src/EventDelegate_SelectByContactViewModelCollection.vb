Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

'''########################################################################################################################
''' <summary>Provides a List of EventDelegate_SelectByContactViewModels</summary> 
''' <DevNote>EventDelegate_SelectByContactViewModelCollection</DevNote>
'''########################################################################################################################
Public Class EventDelegate_SelectByContactViewModelCollection
    Inherits ListBaseViewModelCollection(Of EventDelegate_SelectByContactViewModel)

    '********************************************************************************************************************
    ''' <summary>Creates a new instance of the EventDelegate_SelectByContactViewModelCollection class, setting its properties
    ''' to default values</summary>
    '********************************************************************************************************************
    Public Sub New()
    End Sub

    '''*******************************************************************************************************************
    ''' <summary>This option overload creates a new instance of the EventDelegate_SelectByContactViewModelCollection class, settings its properties 
    ''' to default values and sets the ParentContainerViewModel to the passed IContainerViewModel.</summary>
    ''' <param name="ParentContainerViewModel">The Form or User Control that contains this EventDelegate_SelectByContactViewModelCollection.</param>
    ''' <remarks>Usage: Any container on a Form or User Control, or Form or User Control in form view mode.</remarks>
    '''*******************************************************************************************************************
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()

        ' This overload has no record card or parent view model, so both are cleared
        ' explicitly and the collection is marked as not being a dependency view model.
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    '''*******************************************************************************************************************
    ''' <summary>This option overload creates a new instance of the EventDelegate_SelectByContactViewModelCollection class, settings its properties 
    ''' to default values and sets the ParentViewModel to the passed ICommonViewModel and ParentContainerViewModel to the passed IContainerViewModel.</summary>
    ''' <param name="ParentRecordCardViewModel">The ViewModel that contains this EventDelegate_SelectByContactViewModelCollection.</param>
    ''' <param name="ParentContainerViewModel">The Form or User Control that contains this EventDelegate_SelectByContactViewModelCollection.</param>
    ''' <remarks>Usage: Any container on a Form or User Control, or Form or User Control in form view mode.</remarks>
    '''*******************************************************************************************************************
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing)
        MyBase.New()

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            ' When no ParentViewModel is passed, the record card serves as the parent.
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of EventDelegate_SelectByContactModel))
        '''---------------------------------------------------------------------------------------------------------------
        '''If Server reply was successful, load List collection with List returned, otherwise do nothing.
        '''---------------------------------------------------------------------------------------------------------------
        If ServerReply.Success Then
            ' Clearing happens only on success, so a failed reply leaves the items from the
            ' previous load in place.
            vmList.Clear()

            For Each itm In ServerReply.ModelList
                Dim NewEventDelegate_SelectByContact = New EventDelegate_SelectByContactViewModel(Me, True) With {.ItemModel = itm}
            Next

            ' Both names are raised so that bindings to either list are notified after the
            ' reload.
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        ' This check sits outside the Success test, so after a failed reply any earlier items
        ' still reach SetSelected; an empty list never does.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
    End Sub

    Public Function Add(ByVal EventDelegate_SelectByContactModel As EventDelegate_SelectByContactModel) As EventDelegate_SelectByContactViewModel
        Dim NewEventDelegate_SelectByContact = New EventDelegate_SelectByContactViewModel(Me, True) With {.ItemModel = EventDelegate_SelectByContactModel}

        Return NewEventDelegate_SelectByContact
    End Function

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)

    End Sub

    ''' <summary>This property provides a EventDelegate_SelectByContactViewModelCollection object populated with design-time data for testing in design mode.
    ''' </summary>
    Public Shared ReadOnly Property EventDelegate_SelectByContactViewModelCollection_DesignMode As EventDelegate_SelectByContactViewModelCollection
        Get
            ' Nothing is passed as the container because design-time data has no hosting form.
            ' The sample item is added straight to vmList, so LoadList and SetSelected are not
            ' involved.
            Dim DesignModeTestData As New EventDelegate_SelectByContactViewModelCollection(Nothing)

            DesignModeTestData.vmList.Add(EventDelegate_SelectByContactViewModel.EventDelegate_SelectByContactViewModel_DesignMode)
            Return DesignModeTestData
        End Get
    End Property

    '''<summary>
    ''' Gets list of all EventDelegate_SelectByContactViewModels in Database matching the SignedInContactID.
    '''</summary> 
    Public Async Function GetItems(ByVal SignedInContactID As Guid, ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegate_SelectByContactModel))
        Dim EventDelegateProxyObject = New EventDelegateProxy
        Dim ServerReply = Await EventDelegateProxyObject.SelectByContactAsync(SignedInContactID, Debtor, False)

        ' The list is loaded before the reply is returned, so the caller gets the reply only
        ' after the collection reflects it. The reply is returned even when it failed, so the
        ' caller can check Success itself.
        LoadList(ServerReply)

        Return ServerReply
    End Function

    ''' <summary> 
    ''' Loads Look up Collections asynchronously.
    ''' </summary> 
    '''<returns>True if Look Ups succeed, False if one or more fail.</returns> 
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' This collection loads no lookups, so the result is always True.
        Return Await Task.FromResult(True)
    End Function
End Class
