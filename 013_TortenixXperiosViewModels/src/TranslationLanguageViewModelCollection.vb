' Keeps the translation-language view models of one parent in step with the server through
' TranslationLanguageProxy. The read methods fetch models and wrap each one in a
' TranslationLanguageViewModel, passing this collection as its owner. Each wrapper is initialised
' with InitialiseDataloadAsync, and then VmList and VmFilteredList change notifications are
' raised. The column label properties prefer a user-defined label and fall back to a localised
' default. Saving runs in a fixed order: batch update, then the per-item hooks, then accepting
' changes. Progress is reported to the root view model through UpdateStages and UpdateProgress.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class TranslationLanguageViewModelCollection
    Inherits ListBaseViewModelCollection(Of TranslationLanguageViewModel)

#Region " Constructors "
    ''' <summary>
    ''' Root, parent, dependency flag and ComplexViewModel are all set before InitialiseViewModel,
    ''' so they are already in place when it runs.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ParentViewModel As IUpdateableViewModel,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False

        Me.InitialiseViewModel()

    End Sub
#End Region

#Region " Friendly Column Names "
    ''' <summary>
    ''' Every label property follows one pattern: UserGetLabelDsc returns True when it has filled r,
    ''' and otherwise the language string keyed by the column name is used, with the English text as
    ''' its default.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate_ColLabel() As String
        Get
            Dim r As String = ""
            If Not Me.UserGetLabelDsc("ConfirmedDate", r) Then
                r = XperiosLanguage.GetLanguageString("ConfirmedDate", "Confirmed Date")
            End If
            Return r
        End Get
    End Property

    Public ReadOnly Property ConfirmedZendevioID_ColLabel() As String
        Get
            Dim r As String = ""
            If Not Me.UserGetLabelDsc("ConfirmedZendevioID", r) Then
                r = XperiosLanguage.GetLanguageString("ConfirmedZendevioID", "Confirmed Zendevio ID")
            End If
            Return r
        End Get
    End Property

    Public ReadOnly Property LanguageCode_ColLabel() As String
        Get
            Dim r As String = ""
            If Not Me.UserGetLabelDsc("LanguageCode", r) Then
                r = XperiosLanguage.GetLanguageString("LanguageCode", "Language Code")
            End If
            Return r
        End Get
    End Property

    Public ReadOnly Property Translation_ColLabel() As String
        Get
            Dim r As String = ""
            If Not Me.UserGetLabelDsc("Translation", r) Then
                r = XperiosLanguage.GetLanguageString("Translation", "Translation")
            End If
            Return r
        End Get
    End Property

    Public ReadOnly Property TranslationLanguage_ColLabel() As String
        Get
            Dim r As String = ""
            If Not Me.UserGetLabelDsc("TranslationLanguage", r) Then
                r = XperiosLanguage.GetLanguageString("TranslationLanguage", "Translation Language")
            End If
            Return r
        End Get
    End Property

    Public ReadOnly Property TranslationLanguageDsc_ColLabel() As String
        Get
            Dim r As String = ""
            If Not Me.UserGetLabelDsc("TranslationLanguageDsc", r) Then
                r = XperiosLanguage.GetLanguageString("TranslationLanguageDsc", "Translation Language")
            End If
            Return r
        End Get
    End Property
#End Region 'Friendly Column Names

    ''' <summary>
    ''' Adds at most one stage per collection, however many items changed; with three items and one
    ''' modified, UpdateStages rises by 1.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If (Me.RootViewModel IsNot Nothing) Then

            If (Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                            x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0) Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#Region " Read Methods "
    ''' <summary>
    ''' The list is cleared only when the reply succeeds and carries a model; on failure the current
    ''' items stay as they are and the reply is returned unchanged.
    ''' </summary>
    Public Overridable Async Function GetItemAsync(ByVal ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim ow = Await _
            (New TranslationLanguageProxy(
                Me.UseMaster, False)).GetTranslationLanguageModelAsync(ID)
        ' The cast exposes Success for the check, while the original object is still returned.
        Dim reply = CType(ow, ServerReplyContext)
        If reply.Success AndAlso ow.Model IsNot Nothing Then

            MyBase.VmList.Clear()

            'Create ItemListBase
            Dim vm = New TranslationLanguageViewModel(Me, True, ow.Model, Nothing, False)
            Await vm.InitialiseDataloadAsync()

            ' Lookups are refreshed only when this collection is not a dependency view model.
            If Not Me.IsDependancyViewModel Then
                'Get latest lookup data 
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If


            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

        Return ow
    End Function

    ''' <summary>
    ''' Paging: Offset = 0 clears the list before loading, and later pages append. For example,
    ''' Offset 0 with Take 50 replaces the items, and Offset 50 adds the next 50.
    ''' </summary>
    Public Overridable Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Using proxy As New TranslationLanguageProxy(Me.UseMaster, False)
            Dim ow = Await _
                proxy.GetTranslationLanguageModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)


            Await Me.LoadListAsync(ow, Offset = 0)
            Dim reply = ow.ToServerReplyContext


            Return reply
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, unlike LoadListAsync, so results are appended unless the
    ''' caller asks for a fresh list; the full typed model-list reply is returned.
    ''' </summary>
    Public Overridable Async Function GetItemsByTranslationAsync(ByVal Translation As System.Guid,
        Optional ByVal ClearList As Boolean = False) _
                    As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TranslationLanguageModel))
        Dim sr = Await _
                (New TranslationLanguageProxy(
                    Me.UseMaster, False)).GetTranslationLanguageModelListByTranslationAsync(Translation)

        Await Me.LoadListAsync(sr, ClearList)

        'Load any child viewmodel lookup data
        If Not Me.IsDependancyViewModel Then
            'Get latest lookup data 
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return sr

    End Function

    Private Overloads Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TranslationLanguageModel),
                                                   Optional ByVal ClearList As Boolean = True) As Task

        ' A failed reply leaves the list untouched and raises no notifications.
        If ServerReply.Success Then
            If ClearList Then
                MyBase.VmList.Clear()
            End If

            For Each model As TranslationLanguageModel In ServerReply.ModelList
                'Create ItemListBase
                Dim vm = New TranslationLanguageViewModel(Me, True, model, Nothing, False)
                Await vm.InitialiseDataloadAsync()

            Next

            MyBase.RaisePropertyChanged("VmList")
            MyBase.RaisePropertyChanged("VmFilteredList")
        End If


    End Function
#End Region 'Read Methods

    ''' <summary>
    ''' Items are matched by TranslationLanguage. A match gets the incoming model swapped in, and an
    ''' unmatched model gets a new view model; existing items missing from ItemList are not removed.
    ''' </summary>
    Public Overridable Async Function LoadDependantListAsync(ByVal ItemList As List(Of TranslationLanguageModel)) As Task
        For Each sitem In ItemList

            Dim item As TranslationLanguageViewModel = _
                MyBase.VmList.Where(Function(x) x.TranslationLanguage = sitem.TranslationLanguage).FirstOrDefault

            If item Is Nothing Then
                item = New TranslationLanguageViewModel(Me, True, sitem, Nothing, False)
            Else
                item.ItemModel = sitem
            End If


            ' Initialisation and linked-table loading run one item at a time, awaited in order.
            Await item.InitialiseDataloadAsync()

            'Load secondary view model data 
            Await item.GetLinkedTablesAsync()

        Next

    End Function

#Region " Update "
    ''' <summary>
    ''' Only items whose model reports IsUpdateRequired for the given action are sent; the same test
    ''' is applied again after the hooks to decide which items accept their changes.
    ''' </summary>
    Public Overridable Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Save) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim result As New Tortenix.Xperios.Core.ServerReplyContext

        Dim proxy As New TranslationLanguageProxy(Me.UseMaster, False)
        Dim d = Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                            x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(x) x.ItemModel).ToList

        ' With nothing to send, the server call, the post-update hooks and UpdateProgress are all
        ' skipped, but AfterUpdateProcessUserCodeAsync still runs for every item.
        If d.Count > 0 Then

            'Send the update request
            result = Await proxy.UpdateTranslationLanguageModelListAsync(d)

            ' On a failed batch update the method returns at once, so no item accepts its changes
            ' and pending states are kept for a retry.
            If result.Success Then

            Else
                Return result
            End If

            For Each x In Me.VmList.Where(Function(y) y.ItemModelBase IsNot Nothing AndAlso
                                                      y.ItemModelBase.WasAddedOrModifiedOrDeleted())

                result = Await x.AfterUpdateUserCodeAsync
                If Not result.Success Then
                    Return result
                End If

            Next

            If Me.RootViewModel IsNot Nothing Then
                Me.RootViewModel.UpdateProgress += 1
            End If

        End If

        ' Every item runs its process hook, not just the changed ones; the first failure clears
        ' that item's Modified flag and stops the loop, leaving later items unprocessed.
        For Each x In Me.VmList

            result = Await x.AfterUpdateProcessUserCodeAsync
            If result.Success Then
                'Do nothing
            Else
                x.Modified = False
                'Failed
                Return result
            End If

        Next

        ' ToList takes a snapshot, because removing from VmList while enumerating the live query
        ' would change the collection being enumerated.
        Dim itemListToCheck = Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
        For Each vm In itemListToCheck
            vm.ItemModel.AcceptAllChanges()
            ' After AcceptAllChanges, an item whose model state is Deleted is dropped from the
            ' list.
            If vm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then

                'Assume deleted items come from an archive view and need to be removed when they are deleted
                Me.VmList.Remove(vm)
            End If
        Next

        ' Returns the last hook result; if no hook ran, the newly constructed reply is returned.
        Return result
    End Function
#End Region

#Region " Lookup Data "
    ''' <summary>
    ''' There is no lookup data for this type, so the method always completes with True and callers
    ''' set LookupsLoaded to True.
    ''' </summary>
    Public Overloads Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
