' Holds the list of event delegate view models for a record card and supplies the lookup lists
' that those items bind to. Items arrive from a server reply (LoadList, GetItem) or from a model
' list handed down by a parent (LoadDependantList). Each load then selects the first item and
' raises change notifications for vmList and vmFilteredList so bound views refresh. When
' IsDependancyViewModel is set, each lookup property reads the parent's property of the same name,
' so parent and child share one set of lookups. Otherwise the collection uses its own backing
' fields and loads its own lookups in GetItem.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class EventDelegateViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region "Data Members"
    ''' <summary>
    ''' Backing lookup lists that the getters read only when IsDependancyViewModel is False; in
    ''' dependency mode the setters still store here, but the getters ignore it.
    ''' </summary>
    Private m_EventLK As List(Of LKEventViewModel)
    Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    Private m_ContactTagLK As List(Of LKContactTagViewModel)
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves every parent reference unset; EventDelegateViewModelCollection_DesignMode uses this
    ''' form to build sample data.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' ParentViewModel falls back to the record card when omitted, so lookup reads always have a
    ''' parent to query. IsDependancyViewModel defaults to True, which means lookups come from the
    ''' parent unless a caller opts out.
    ''' </summary>
    Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        MyBase.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' On a failed reply the existing items are kept and no change notification is raised, but the
    ''' first item is still selected if any are present.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of EventDelegateModel))
        If ServerReply.Success Then
            'Clear the existing list of event delegates
            MyBase.vmList.Clear()
            'Loop through all the servers event delegates
            For Each m In ServerReply.ModelList
                'Create an event delegate view model and add it to the view models list
                Dim vm As New EventDelegateViewModel(Me, True) With {.ItemModelBase = m}
            Next
            'Raise a property changed event for the list properties, this will bind the ui to these list properties.
            MyBase.RaisePropertyChanged("vmList")
            MyBase.RaisePropertyChanged("vmFilteredList")
        End If
        'Select the first item in the list
        If MyBase.vmList.Count > 0 Then
            MyBase.SetSelected()
        End If
    End Sub

    ''' <summary>
    ''' Assigns a new collection instead of clearing the old one, so views bound to the old instance
    ''' only follow the change through the vmList notification raised at the end.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of EventDelegateModel))
        'Replace the existing ObservableCollection with a new one.
        MyBase.vmList = New ObservableCollection(Of IPupilActivityViewModel)

        For Each mdl As EventDelegateModel In ItemList
            'Create an event delegate view model and add it to the view models list
            Dim VM As EventDelegateViewModel = New EventDelegateViewModel(Me, True) With {.ItemModel = mdl}
        Next

        'Select the first item in the list
        If MyBase.vmList.Count > 0 Then MyBase.SetSelected()
        MyBase.RaisePropertyChanged("vmList")
        MyBase.RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' The new view model takes its ID from the model's EventDelegate value, so later lookups such
    ''' as RefreshModifiedItem can match it by that Guid.
    ''' </summary>
    Function Add(ByVal EventDelegateModel As EventDelegateModel) As EventDelegateViewModel
        Dim EventDelegateVM = New EventDelegateViewModel(Me, True) _
            With {.ID = EventDelegateModel.EventDelegate, .ItemModelBase = EventDelegateModel}
        Return EventDelegateVM
    End Function
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Raises a change with an empty property name, which under the INotifyPropertyChanged
    ''' convention tells bindings that every property of that item changed. If no item has the given
    ''' ID, FirstOrDefault yields Nothing and the call throws, so ID must be present in vmList.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmList.Where(Function(i) i.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Bumps the parent's UpdateStages by exactly one when at least one item is not marked deleted.
    ''' For example, with 3 items of which 1 is deleted, the count is 2 and the stage goes up; with
    ''' all 3 deleted it is left alone.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not ParentRecordCardViewModel Is Nothing Then
            If vmList.Where(Function(a) a.ObjectState <> ObjectStateEnum.Deleted).Count <> 0 Then ParentRecordCardViewModel.UpdateStages += 1
        End If
    End Sub
#End Region

#Region "View Model Properties"
    ''' <summary>
    ''' The lookup name is passed as a string to GetValue, so it must match the parent's property
    ''' name exactly.
    ''' </summary>
    Public Property EventLK As List(Of LKEventViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKEventViewModel))("EventLK"), m_EventLK)
        End Get

        Set(ByVal Value As List(Of LKEventViewModel))
            m_EventLK = Value
        End Set
    End Property

    ''' <summary>
    ''' Each Available property returns only entries whose Archive flag is False. In independent
    ''' mode it filters the local list, so that list must be set before this is read or the Where
    ''' call fails on Nothing.
    ''' </summary>
    ReadOnly Property AvailableEventLK As List(Of LKEventViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKEventViewModel))("AvailableEventLK"), 
                EventLK.Where(Function(a) Not a.Archive).ToList)
        End Get
    End Property

    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))("LeaveReasonLK"), m_LeaveReasonLK)
        End Get

        Set(ByVal Value As List(Of LKLeaveReasonViewModel))
            m_LeaveReasonLK = Value
        End Set
    End Property

    ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))("AvailableLeaveReasonLK"), 
                LeaveReasonLK.Where(Function(a) Not a.Archive).ToList)
        End Get
    End Property

    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKDiscountCodeViewModel))("DiscountCodeLK"), m_DiscountCodeLK)
        End Get

        Set(ByVal Value As List(Of LKDiscountCodeViewModel))
            m_DiscountCodeLK = Value
        End Set
    End Property

    ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKDiscountCodeViewModel))("AvailableDiscountCodeLK"), 
                DiscountCodeLK.Where(Function(a) Not a.Archive).ToList)
        End Get
    End Property

    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK"), m_BursaryLK)
        End Get

        Set(ByVal Value As List(Of LKBursaryViewModel))
            m_BursaryLK = Value
        End Set
    End Property

    ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK"), 
                BursaryLK.Where(Function(a) Not a.Archive).ToList)
        End Get
    End Property

    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK"), m_VATCodeLK)
        End Get

        Set(ByVal Value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = Value
        End Set
    End Property

    ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK"), 
                VATCodeLK.Where(Function(a) Not a.Archive).ToList)
        End Get
    End Property

    Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("InterestSourceLK"), m_InterestSourceLK)
        End Get

        Set(ByVal Value As List(Of LKInterestSourceViewModel))
            m_InterestSourceLK = Value
        End Set
    End Property

    ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("AvailableInterestSourceLK"), 
                InterestSourceLK.Where(Function(a) Not a.Archive).ToList)
        End Get
    End Property

    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK"), m_TortenixFormLK)
        End Get

        Set(ByVal Value As List(Of LKTortenixFormViewModel))
            m_TortenixFormLK = Value
        End Set
    End Property

    ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Return If(IsDependancyViewModel, ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK"), 
                TortenixFormLK.Where(Function(a) Not a.Archive).ToList)
        End Get
    End Property

    ''' <summary>
    ''' Available tags are only viewable on the requester/organisation record card of an event
    ''' and are all tags.   This table is populated in the view routine
    ''' </summary>
    Public Property ContactTagLK As List(Of LKContactTagViewModel)
        Get
            ' Unlike the other lookups, this reads from the record card rather than
            ' ParentViewModel, so it resolves the same way even when an intermediate parent was
            ' passed to the constructor.
            Return If(IsDependancyViewModel, ParentRecordCardViewModel.GetValue(Of List(Of LKContactTagViewModel))("ContactTagLK"), m_ContactTagLK)
        End Get

        Set(ByVal Value As List(Of LKContactTagViewModel))
            m_ContactTagLK = Value
        End Set
    End Property

    ''' <summary>
    ''' Filters locally in both modes instead of asking the parent, and returns Nothing rather than
    ''' failing when no tag list is available.
    ''' </summary>
    ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
        Get
            Return If(ContactTagLK Is Nothing, Nothing,
                ContactTagLK.Where(Function(a) Not a.Archive).ToList)
        End Get
    End Property


    ''' <summary>
    ''' Builds a fresh collection on every read and adds the sample item straight to vmList, without
    ''' any parent or server call.
    ''' </summary>
    Public Shared ReadOnly Property EventDelegateViewModelCollection_DesignMode As EventDelegateViewModelCollection
        Get
            Dim c = (New EventDelegateViewModelCollection)
            c.vmList.Add(EventDelegateViewModel.EventDelegateViewModel_DesignMode)
            Return c
        End Get
    End Property

    ReadOnly Property CurrentEventMemberViewModel As EventDelegateViewModel
        Get
            ' The cast throws if the current item is some other IPupilActivityViewModel type, and
            ' returns Nothing when nothing is selected.
            Return CType(CurrentListViewModel, EventDelegateViewModel)
        End Get
    End Property

    ReadOnly Property ParentViewIsEvent As Boolean
        Get
            ' Compares exact runtime types, so a record card of a type derived from EventViewModel
            ' gives False.
            Return ParentRecordCardViewModel.GetType Is GetType(EventViewModel)
        End Get
    End Property

    ''' <summary>
    ''' With the filter on, an item is shown only if it is not deleted and its Status is one of A,
    ''' E, I, M, O, R or P. For example, a live item with Status "X" is hidden with the filter on
    ''' and shown with it off. The result is a deferred LINQ query, so it reflects vmList each time
    ''' it is enumerated.
    ''' </summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of IPupilActivityViewModel)
        If MyBase.FilterOn Then
            Return MyBase.vmList.Where(Function(a) CType(a, EventDelegateViewModel).ObjectState <> ObjectStateEnum.Deleted AndAlso
                                          (CType(a, EventDelegateViewModel).Status = "A" Or
                                          CType(a, EventDelegateViewModel).Status = "E" Or
                                          CType(a, EventDelegateViewModel).Status = "I" Or
                                          CType(a, EventDelegateViewModel).Status = "M" Or
                                          CType(a, EventDelegateViewModel).Status = "O" Or
                                          CType(a, EventDelegateViewModel).Status = "R" Or
                                          CType(a, EventDelegateViewModel).Status = "P")
                                          )
        Else
            Return MyBase.vmList.Where(Function(a) a.ObjectState <> ObjectStateEnum.Deleted)
        End If
    End Function
#End Region

#Region "Read Data Methods"
    ''' <summary>
    ''' The reply is returned whatever its outcome, so callers must check Success themselves. A
    ''' successful reply with no model leaves the current list untouched.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim AccessProxy As New EventDelegateProxy
        Dim ServerReply = Await AccessProxy.GetEventDelegateAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                'Clear the existing list of event delegates
                MyBase.vmList.Clear()
                'Create an event delegate view model and add it to the view models list
                Dim vm As New EventDelegateViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                ' Lookups are loaded only for an independent collection; a dependency collection
                ' reads them from its parent through the lookup properties, so loading them here
                ' would go unused.
                If Not MyBase.IsDependancyViewModel Then MyBase.LookupsLoaded = Await MyBase.LoadLookups
                'Raise a property changed event for the list properties, this will bind the ui to these list properties.
                MyBase.SetSelected()
                ' Notifications come after selection and lookup loading, so bound views refresh
                ' once everything they display is in place.
                MyBase.RaisePropertyChanged("vmList")
                MyBase.RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply
    End Function
#End Region

End Class
