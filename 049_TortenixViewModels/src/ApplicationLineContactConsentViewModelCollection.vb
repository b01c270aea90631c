' Keeps the application line contact consent view models that belong to a parent record card. It
' fills them from the data proxy by single ID or by application line, or from a list a parent
' passes in. Each load rebuilds the items, selects when any exist, and raises notices for vmList
' and vmFilteredList. Saving sends only items whose model is added, modified or deleted, and the
' parent's UpdateStages and UpdateProgress counters use that same filter.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class ApplicationLineContactConsentViewModelCollection
    Inherits ListBaseViewModelCollection(Of ApplicationLineContactConsentViewModel)



    Public Sub New()
        MyBase.New()


    End Sub

    ''' <summary>
    ''' If no parent view model is given, the record card is used as ParentViewModel.
    ''' IsDependancyViewModel defaults to True, and while it is True the fetch methods skip loading
    ''' lookups.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)


        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentRecordCardViewModel, ParentViewModel)
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' A failed reply leaves the current items as they are. A successful one clears them and builds
    ''' one view model per returned model, with this collection as the owner.
    ''' </summary>
    Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.ApplicationLineContactConsentModel))

        If ServerReply.Success Then
            vmList.Clear()
            For Each DataModel In ServerReply.ModelList
                Dim NewListItemModelView = New ApplicationLineContactConsentViewModel(Me, True) With {.ItemModelBase = DataModel}

            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If


        ' Selection runs whenever items remain, even after a failed reply.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

    ''' <summary>
    ''' A new ObservableCollection replaces the old one instead of being cleared, so the notices
    ''' below are what make bindings pick up the new instance. No server call is made here.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of Tortenix.Models.ApplicationLineContactConsentModel))

        vmList = New System.Collections.ObjectModel.ObservableCollection(Of ApplicationLineContactConsentViewModel)
        For Each DataModel In ItemList
            Dim newSubjectAccessTypeModelViewModel = New ApplicationLineContactConsentViewModel(Me, True) With {.ItemModel = DataModel}
        Next
        If vmList.Count() > 0 Then
            SetSelected(-1, True)
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub

    ''' <summary>
    ''' The ID comes from the model's ApplicationLineContactConsent key, and RefreshModifiedItem
    ''' matches on that value.
    ''' </summary>
    Public Function Add(ApplicationLineContactConsentModel As Tortenix.Models.ApplicationLineContactConsentModel) As ApplicationLineContactConsentViewModel


        Dim ApplicationLineContactConsentViewModel = New ApplicationLineContactConsentViewModel(Me, True)
        ApplicationLineContactConsentViewModel.ID = ApplicationLineContactConsentModel.ApplicationLineContactConsent
        ApplicationLineContactConsentViewModel.ItemModelBase = ApplicationLineContactConsentModel
        Return ApplicationLineContactConsentViewModel

    End Function

    ''' <summary>
    ''' Raising PropertyChanged with an empty name tells bindings that every property of the matched
    ''' item may have changed.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)


        Dim FoundItem = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        FoundItem.RaisePropertyChanged("")

    End Sub

    ''' <summary>
    ''' UpdateStages goes up once, not once per item. For example, two changed items and one
    ''' untouched item add one, which matches the single UpdateProgress step in UpdateListAsync.
    ''' </summary>
    Public Sub IncrementUpdateStages()


        If ParentRecordCardViewModel IsNot Nothing Then
            If vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then

                Me.ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each read builds a new collection that holds one design-time sample item.
    ''' </summary>
    Public Shared ReadOnly Property ApplicationLineContactConsentViewModelCollection_DesignMode As ApplicationLineContactConsentViewModelCollection
        Get

            Dim DesignmodeItem = New ApplicationLineContactConsentViewModelCollection
            DesignmodeItem.vmList.Add(ApplicationLineContactConsentViewModel.ApplicationLineContactConsentViewModel_DesignMode)

            Return DesignmodeItem
        End Get
    End Property

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        'As per the control the data has been translated from the base control and is ready to be used
        ' using the primary key supplied to the data control obtain the expected result from the data control
        Dim DataProxy = New ApplicationLineContactConsentProxy()

        Dim ServerReply = Await DataProxy.GetApplicationLineContactConsentAsync(ID, False)
        ' The list is replaced only when the reply succeeds and carries a model. The reply is
        ' returned either way.
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()

                Dim NewListItemModelView = New ApplicationLineContactConsentViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                If Not IsDependancyViewModel Then

                    LookupsLoaded = Await LoadLookups()

                End If

                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If


        Return ServerReply
    End Function

    Public Async Function GetItemsByApplicationLine(ApplicationLine As System.Guid) As Task(Of ServerModelListReplyContext(Of Tortenix.Models.ApplicationLineContactConsentModel))


        Dim DataProxy = New ApplicationLineContactConsentProxy()

        Dim ServerReply = Await DataProxy.GetApplicationLineContactConsentByApplicationLineAsync(ApplicationLine, False)


        ' LoadList runs before lookups are awaited. The raw reply is returned so callers can check
        ' Success.
        Me.LoadList(ServerReply)

        If Not IsDependancyViewModel Then

            LookupsLoaded = Await LoadLookups()

        End If

        Return ServerReply

    End Function

    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim ServerReply = New ServerReplyContext()
        Dim DataProxy = New Tortenix.DataProxy.ApplicationLineContactConsentProxy()

        ' Items without a model are skipped. The query selects ItemModel rather than
        ' ItemModelBase, so the proxy gets the typed models.
        Dim ModelList = (From List In vmList Where Not List.ItemModelBase Is Nothing AndAlso List.ItemModelBase.IsAddedOrModifiedOrDeleted Select List.ItemModel).ToList


        ' When nothing is pending, no server call is made and the new, empty ServerReplyContext is
        ' returned.
        If ModelList.Count > 0 Then
            ServerReply = Await DataProxy.UpdateApplicationLineContactConsentListAsync(ModelList, False)

            If Me.ParentRecordCardViewModel IsNot Nothing Then
                Me.ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' The task completes at once with True, and the fetch methods store that in LookupsLoaded.
        Return Await Task.FromResult(True)
    End Function

End Class
