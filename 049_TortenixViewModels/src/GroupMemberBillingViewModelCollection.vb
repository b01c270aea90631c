' Holds a list of group member billing view models and keeps it in step with the server through
' DataProxy.GroupMemberBillingProxy. Lists are fetched by a single key (group member, academic
' year, debtor, bursary, remission or package) and turned into view models by LoadList. When the
' collection stands alone rather than as a dependency, LoadLookups then fetches the four lookup
' lists once. When IsDependancyViewModel is True, the lookup properties are read by name from
' ParentViewModel instead of from local fields. Edits go back through UpdateListAsync, which sends
' sync and delete batches before the full update and bumps the parent record card's progress
' counter.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core


''' <summary>
''' Typed list collection of GroupMemberBillingViewModel. Each item is created with this collection
''' passed to its constructor, so items can reach the shared lookup lists and the parent record card
''' through it.
''' </summary>
Public Class GroupMemberBillingViewModelCollection
    Inherits ListBaseViewModelCollection(Of GroupMemberBillingViewModel)

    ''' <summary>
    ''' Local lookup stores, filled by LoadLookups. They are read back only when
    ''' IsDependancyViewModel is False; in dependency mode the getters go to ParentViewModel and
    ''' ignore these fields.
    ''' </summary>
    Private m_GroupMemberLK As List(Of LKGroupMemberViewModel)
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Private m_RemissionLK As List(Of LKRemissionViewModel)

#Region "	Constructors	"

    ''' <summary>
    ''' Parameterless constructor used by the design-mode property; it leaves every parent reference
    ''' unset.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a collection built with only the two required
    ''' arguments reads its lookups from its parent and skips LoadLookups' server calls.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        ' With no explicit parent view model, the record card becomes the parent, so the lookup
        ' getters query the record card by property name.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = Me.ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#End Region

#Region "	Methods	"

    ''' <summary>
    ''' Shared by every GetItemsBy method. It rebuilds the items from a server list reply, but only
    ''' on success; a failed reply leaves the existing items untouched.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of GroupMemberBillingModel))

        If ServerReply.Success Then

            vmList.Clear()

            For Each Groupmemberbilling As GroupMemberBillingModel In ServerReply.ModelList
                ' Each model gets its own view model bound to this collection, and the model is
                ' assigned through ItemModelBase.
                Dim GroupMemberBillingVM As New GroupMemberBillingViewModel(Me, True)
                GroupMemberBillingVM.ItemModelBase = Groupmemberbilling
            Next

            ' Both the full list and the filtered list are announced, because views may bind to
            ' either.
            RaisePropertyChanged(NameOf(vmList))
            RaisePropertyChanged(NameOf(vmFilteredList))
        End If

        ' This check runs even when the reply failed, so the selection is reset over whatever
        ' items were already present; an empty list skips SetSelected altogether.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

    ''' <summary>
    ''' Fills the list from models the caller already holds, with no server call. It replaces vmList
    ''' with a new collection rather than clearing it, so the property-changed notifications below
    ''' are what move bindings onto the new instance.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of GroupMemberBillingModel))
        vmList = New ObservableCollection(Of GroupMemberBillingViewModel)
        For Each GroupMemberBillingModel As GroupMemberBillingModel In ItemList
            ' Here the model goes through ItemModel, whereas LoadList and Add use ItemModelBase.
            Dim GroupMemberBillingVM As New GroupMemberBillingViewModel(Me, True) With {
                .ItemModel = GroupMemberBillingModel
            }
        Next
        ' Unlike LoadList, selection is set before the change notifications are raised.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
        RaisePropertyChanged(NameOf(vmList))
        RaisePropertyChanged(NameOf(vmFilteredList))


    End Sub

    ''' <summary>
    ''' Wraps a single model in a view model for this collection. The view model's ID is copied from
    ''' the model's GroupMemberBilling key, which RefreshModifiedItem later matches on.
    ''' </summary>
    Public Function Add(GroupMemberBillingModel As GroupMemberBillingModel) As GroupMemberBillingViewModel
        Dim GroupMemberBillingViewModel As New GroupMemberBillingViewModel(Me, True) With {
            .ID = GroupMemberBillingModel.GroupMemberBilling,
            .ItemModelBase = GroupMemberBillingModel
        }

        Return GroupMemberBillingViewModel
    End Function

    ''' <summary>
    ''' Finds the first item whose ID equals the given key and raises a property change on it, so
    ''' bindings to that row refresh after an outside edit.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Adds exactly one to the record card's UpdateStages when any item is added, modified or
    ''' deleted, however many there are. For example, five items of which two are modified still
    ''' raise the count by 1, and zero changed items leave it alone.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        Dim RecordCardVM As IRecordCardBaseViewModel = ParentRecordCardViewModel
        If ParentRecordCardViewModel IsNot Nothing AndAlso vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
            RecordCardVM.UpdateStages += 1
        End If
    End Sub

#End Region

#Region "	Properties	"

    ''' <summary>
    ''' In dependency mode the value comes from the parent's property of the same name, and a value
    ''' set here is stored but not returned.
    ''' </summary>
    Public Overloads Property GroupMemberLK As List(Of LKGroupMemberViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGroupMemberViewModel))("GroupMemberLK")
            Else
                Return m_GroupMemberLK
            End If

        End Get
        Set(value As List(Of LKGroupMemberViewModel))
            m_GroupMemberLK = value
        End Set
    End Property
    ''' <summary>
    ''' Builds a new list on each read, leaving out archived entries. For example, three group
    ''' members with one archived gives two entries. In dependency mode the parent's own filtered
    ''' list is returned instead.
    ''' </summary>
    Public ReadOnly Property AvailableGroupMemberLK As List(Of LKGroupMemberViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGroupMemberViewModel))("AvailableGroupMemberLK")
            Else
                Return GroupMemberLK.Where(Function(x) Not x.Archive).ToList
            End If

        End Get
    End Property
    ''' <summary>
    ''' Same dependency rule as GroupMemberLK: the parent's AcademicYearLK wins, and otherwise the
    ''' local field filled by LoadLookups is used.
    ''' </summary>
    Public Overloads Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Else
                Return m_AcademicYearLK
            End If

        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            m_AcademicYearLK = value
        End Set
    End Property
    ''' <summary>
    ''' Non-archived academic years, rebuilt on every read unless taken from the parent.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else
                Return AcademicYearLK.Where(Function(x) Not x.Archive).ToList

            End If

        End Get
    End Property
    ''' <summary>
    ''' Bursary lookup shared by both bursary columns (Bursary1 and Bursary2) of each billing row.
    ''' </summary>
    Public Overloads Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
            Else
                Return m_BursaryLK
            End If

        End Get
        Set(value As List(Of LKBursaryViewModel))
            m_BursaryLK = value
        End Set
    End Property
    ''' <summary>
    ''' Non-archived bursaries, rebuilt on every read unless taken from the parent.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
            Else
                Return BursaryLK.Where(Function(x) Not x.Archive).ToList

            End If

        End Get
    End Property
    ''' <summary>
    ''' Remission lookup, read from the parent in dependency mode and otherwise from the local
    ''' field.
    ''' </summary>
    Public Overloads Property RemissionLK As List(Of LKRemissionViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("RemissionLK")
            Else
                Return m_RemissionLK
            End If

        End Get
        Set(value As List(Of LKRemissionViewModel))
            m_RemissionLK = value
        End Set
    End Property
    ''' <summary>
    ''' Non-archived remissions, rebuilt on every read unless taken from the parent.
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("AvailableRemissionLK")
            Else
                Return RemissionLK.Where(Function(x) Not x.Archive).ToList

            End If

        End Get
    End Property


    ''' <summary>
    ''' Returns a new stand-alone collection on every read, holding one design-mode item, with no
    ''' parents and no lookups loaded.
    ''' </summary>
    Public Shared ReadOnly Property GroupMemberBillingViewModelCollection_DesignMode As GroupMemberBillingViewModelCollection
        Get
            Dim ViewModel As New GroupMemberBillingViewModelCollection()


            ViewModel.vmList.Add(GroupMemberBillingViewModel.GroupMemberBillingViewModel_DesignMode)

            Return ViewModel
        End Get
    End Property

    ''' <summary>
    ''' Column captions for the grid. Each is looked up under its own property name through NameOf,
    ''' so renaming a property changes the key it is looked up by.
    ''' </summary>
    Public ReadOnly Property Period_ColLabel() As String
        Get
            Return Language.GetLanguageString(NameOf(Period_ColLabel), "Period")
        End Get
    End Property
    Public ReadOnly Property Cost_ColLabel() As String
        Get
            Return Language.GetLanguageString(NameOf(Cost_ColLabel), "Cost")
        End Get
    End Property
    Public ReadOnly Property Bursary1_ColLabel() As String
        Get
            Return Language.GetLanguageString(NameOf(Bursary1_ColLabel), "Bursary 1")
        End Get
    End Property
    Public ReadOnly Property Bursary2_ColLabel() As String
        Get
            Return Language.GetLanguageString(NameOf(Bursary2_ColLabel), "Bursary 2")
        End Get
    End Property
    Public ReadOnly Property Remission_ColLabel() As String
        Get
            Return Language.GetLanguageString(NameOf(Remission_ColLabel), "Remission")
        End Get
    End Property
    Public ReadOnly Property Nett_ColLabel() As String
        Get
            Return Language.GetLanguageString(NameOf(Nett_ColLabel), "Nett")
        End Get
    End Property
    Public ReadOnly Property Invoice_ColLabel() As String
        Get
            Return Language.GetLanguageString(NameOf(Invoice_ColLabel), "Invoice")
        End Get
    End Property

#End Region

#Region "  Client Server Communication  "

    ''' <summary>
    ''' Loads one billing record by its key and makes it the only item. The list is cleared only
    ''' when the reply succeeds and carries a model, so a failed or empty reply keeps the current
    ''' items.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim GroupMemberBillingProxy As New DataProxy.GroupMemberBillingProxy
        Dim ServerReply = Await GroupMemberBillingProxy.GetGroupMemberBillingAsync(ID, False)

        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then

                vmList.Clear()

                Dim GroupMemberBillingVM As New GroupMemberBillingViewModel(Me, True) With {
                    .ItemModelBase = ServerReply.Model
                }

                ' Lookups are awaited before SetSelected and the change notifications, so a
                ' stand-alone collection has its lookup lists in place when the selection changes.
                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookups()
                End If

                SetSelected(-1, True)

                RaisePropertyChanged(NameOf(vmList))
                RaisePropertyChanged(NameOf(vmFilteredList))
            End If
        End If

        ' The raw reply is returned whatever the outcome, so callers must check Success
        ' themselves.
        Return ServerReply

    End Function

    ''' <summary>
    ''' Every GetItemsBy method follows this pattern: fetch by one key, rebuild the list through
    ''' LoadList, then load lookups when the collection stands alone. The reply is returned
    ''' unchanged.
    ''' </summary>
    Public Async Function GetItemsByGroupMemberID(GroupMemberID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim GroupMemberBillingProxy As New DataProxy.GroupMemberBillingProxy
        Dim ServerReply = Await GroupMemberBillingProxy.GetGroupMemberBillingByGroupMemberIDAsync(GroupMemberID, False)

        LoadList(ServerReply)

        ' LoadLookups is called even when the fetch failed, so the lookup lists can still be
        ' filled for an empty or unchanged list.
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    Public Async Function GetItemsByAcademicYear(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim GroupMemberBillingProxy As New DataProxy.GroupMemberBillingProxy
        Dim ServerReply = Await GroupMemberBillingProxy.GetGroupMemberBillingByAcademicYearAsync(AcademicYear, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    Public Async Function GetItemsByDebtor(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim GroupMemberBillingProxy As New DataProxy.GroupMemberBillingProxy
        Dim ServerReply = Await GroupMemberBillingProxy.GetGroupMemberBillingByDebtorAsync(Debtor, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    Public Async Function GetItemsByBursary1(Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim GroupMemberBillingProxy As New DataProxy.GroupMemberBillingProxy
        Dim ServerReply = Await GroupMemberBillingProxy.GetGroupMemberBillingByBursary1Async(Bursary1, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    Public Async Function GetItemsByBursary2(Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim GroupMemberBillingProxy As New DataProxy.GroupMemberBillingProxy
        Dim ServerReply = Await GroupMemberBillingProxy.GetGroupMemberBillingByBursary2Async(Bursary2, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    Public Async Function GetItemsByRemission(Remission As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim GroupMemberBillingProxy As New DataProxy.GroupMemberBillingProxy
        Dim ServerReply = Await GroupMemberBillingProxy.GetGroupMemberBillingByRemissionAsync(Remission, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    Public Async Function GetItemsByPackage(Package As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim GroupMemberBillingProxy As New DataProxy.GroupMemberBillingProxy
        Dim ServerReply = Await GroupMemberBillingProxy.GetGroupMemberBillingByPackageAsync(Package, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Saves changed items in up to three server calls in a fixed order: a sync batch, a delete
    ''' batch, then a full update of every changed model. A failed sync or delete returns at once
    ''' and skips the later steps. With nothing changed, the freshly constructed ServerReplyContext
    ''' is returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim GroupMemberBillingProxy As New DataProxy.GroupMemberBillingProxy

        Dim SyncGroupMemberBillingList As New List(Of syncGroupMemberBillingModel)
        Dim DeleteGroupMemberBillingList As New List(Of Guid)
        ' Only items with a model that is added, modified or deleted take part. Items without
        ' ItemModelBase are skipped here and in every later step.
        For Each GroupMemberBillingVM As GroupMemberBillingViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            ' An item whose lookup view model has ModifyProperties set goes to the sync batch even
            ' if it is also deleted, because of the ElseIf; only the rest of the deleted items go
            ' to the delete batch.
            If GroupMemberBillingVM.LKGroupMemberBillingViewModel IsNot Nothing AndAlso GroupMemberBillingVM.LKGroupMemberBillingViewModel.ModifyProperties Then

                ' The sync model carries each billing field one by one, so a new field on the
                ' billing record has to be copied here as well or it will not reach the sync call.
                Dim GroupMemberBillingModel As New syncGroupMemberBillingModel
                With GroupMemberBillingModel
                    .GroupMemberBilling = GroupMemberBillingVM.GroupMemberBilling
                    .GroupMemberID = GroupMemberBillingVM.GroupMemberID
                    .AcademicYear = GroupMemberBillingVM.AcademicYear
                    .Debtor = GroupMemberBillingVM.Debtor
                    .Cost = GroupMemberBillingVM.Cost
                    .DiscountDsc = GroupMemberBillingVM.DiscountDsc
                    .Discount = GroupMemberBillingVM.Discount
                    .Bursary1 = GroupMemberBillingVM.Bursary1
                    .Bursary1Amt = GroupMemberBillingVM.Bursary1Amt
                    .Bursary2 = GroupMemberBillingVM.Bursary2
                    .Bursary2Amt = GroupMemberBillingVM.Bursary2Amt
                    .Remission = GroupMemberBillingVM.Remission
                    .RemissionAmt = GroupMemberBillingVM.RemissionAmt
                    .GoodsValue = GroupMemberBillingVM.GoodsValue
                    .VATRate = GroupMemberBillingVM.VATRate
                    .VATValue = GroupMemberBillingVM.VATValue
                    .Package = GroupMemberBillingVM.Package
                End With

                SyncGroupMemberBillingList.Add(GroupMemberBillingModel)

            ElseIf GroupMemberBillingVM.ItemModelBase.IsDeleted Then
                DeleteGroupMemberBillingList.Add(GroupMemberBillingVM.GroupMemberBilling)
            End If
        Next

        If SyncGroupMemberBillingList.Count > 0 Then

            ServerReply = Await GroupMemberBillingProxy.UpdateGroupMemberBillingListToSyncAsync(True, SyncGroupMemberBillingList, False)

            If Not ServerReply.Success Then
                Return ServerReply
            End If

        End If
        If DeleteGroupMemberBillingList.Count > 0 Then

            ServerReply = Await GroupMemberBillingProxy.DeleteGroupMemberBillingListToSyncAsync(True, DeleteGroupMemberBillingList, False)

            If Not ServerReply.Success Then
                Return ServerReply
            End If

        End If

        ' This list is worked out again after the sync and delete calls. It takes ItemModel from
        ' the same changed items, including deleted ones, and sends them all in one update.
        Dim AddModifiedGroupMemberBillingList = vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(GroupMemberBillingViewModel) GroupMemberBillingViewModel.ItemModel).ToList
        If AddModifiedGroupMemberBillingList.Count > 0 Then

            ServerReply = Await GroupMemberBillingProxy.UpdateGroupMemberBillingListAsync(AddModifiedGroupMemberBillingList, False)

            If ServerReply.Success Then

                ' After a successful update, each added or modified item re-reads its lookup row
                ' from the server, one awaited call per item, so its display values match what was
                ' saved. A failed lookup read is ignored, and the item keeps its old lookup model.
                For Each GroupMemberBillingViewModel As GroupMemberBillingViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim ServerLKModelReply = Await GroupMemberBillingProxy.GroupMemberBillingLookupItemAsync(GroupMemberBillingViewModel.GroupMemberBilling, False)
                    If ServerLKModelReply.Success Then
                        If GroupMemberBillingViewModel.LKGroupMemberBillingViewModel IsNot Nothing Then
                            GroupMemberBillingViewModel.LKGroupMemberBillingViewModel.LKGroupMemberBillingModel = ServerLKModelReply.Model
                        End If
                    End If
                Next

            End If

            ' UpdateProgress goes up by one whenever there was something to update, whether or not
            ' that update succeeded.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Fills the four lookup lists once per collection and always returns True. The flag is set
    ''' before the first await, so a second call made while the lookups are still being fetched
    ''' returns True at once with the lists not yet filled.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If LookupsLoaded Then

        Else
            LookupsLoaded = True

            ' A dependency collection fetches nothing, because its lookup getters read from
            ' ParentViewModel.
            If IsDependancyViewModel Then

            Else

                Dim GroupMemberProxy = New DataProxy.GroupMemberProxy()

                ' Group members are fetched first, then academic years, bursaries and remissions,
                ' each awaited in turn. A failure in one does not stop the others.
                Dim ServerLKModelListReply = Await GroupMemberProxy.GroupMemberLookupAsync("", False)

                Dim LKGroupMemberList As New List(Of LKGroupMemberViewModel)
                If ServerLKModelListReply.Success Then
                    For Each LKGroupMember As LKGroupMemberModel In ServerLKModelListReply.ModelList
                        LKGroupMemberList.Add(New LKGroupMemberViewModel With {
                            .LKGroupMemberModel = LKGroupMember
                        })
                    Next

                    GroupMemberLK = LKGroupMemberList
                Else
                    ' A failed lookup gives an empty list rather than Nothing, so the Available
                    ' properties can still filter it.
                    GroupMemberLK = New List(Of LKGroupMemberViewModel)
                End If

                ' After each list is assigned, its Available property and the related display-name
                ' properties are announced, so bound rows can re-resolve their captions.
                RaisePropertyChanged(NameOf(AvailableGroupMemberLK))
                RaisePropertyChanged("GroupMember_DisplayName")
                RaisePropertyChanged("GroupMemberID_DisplayName")
                Dim AcademicYearProxy = New DataProxy.AcademicYearProxy()

                Dim ServerLKModelListReply_AcademicYear = Await AcademicYearProxy.AcademicYearLookupAsync("", False)

                Dim LKAcademicYearList As New List(Of LKAcademicYearViewModel)
                If ServerLKModelListReply_AcademicYear.Success Then
                    For Each LKAcademicYear As LKAcademicYearModel In ServerLKModelListReply_AcademicYear.ModelList
                        LKAcademicYearList.Add(New LKAcademicYearViewModel With {
                            .LKAcademicYearModel = LKAcademicYear
                        })
                    Next

                    AcademicYearLK = LKAcademicYearList
                Else
                    AcademicYearLK = New List(Of LKAcademicYearViewModel)
                End If

                RaisePropertyChanged(NameOf(AvailableAcademicYearLK))
                RaisePropertyChanged("AcademicYear_DisplayName")
                RaisePropertyChanged("AcademicYear_DisplayName")
                Dim BursaryProxy = New DataProxy.BursaryProxy()

                Dim ServerLKModelListReply_Bursary = Await BursaryProxy.BursaryLookupAsync("", False)

                Dim LKBursaryList As New List(Of LKBursaryViewModel)
                If ServerLKModelListReply_Bursary.Success Then
                    For Each LKBursary As LKBursaryModel In ServerLKModelListReply_Bursary.ModelList
                        LKBursaryList.Add(New LKBursaryViewModel With {
                            .LKBursaryModel = LKBursary
                        })
                    Next

                    BursaryLK = LKBursaryList
                Else
                    BursaryLK = New List(Of LKBursaryViewModel)
                End If

                RaisePropertyChanged(NameOf(AvailableBursaryLK))
                RaisePropertyChanged("Bursary_DisplayName")
                RaisePropertyChanged("Bursary1_DisplayName")
                RaisePropertyChanged("Bursary2_DisplayName")
                Dim RemissionProxy = New DataProxy.RemissionProxy()

                Dim ServerLKModelListReply_Remission = Await RemissionProxy.RemissionLookupAsync("", False)

                Dim LKRemissionList As New List(Of LKRemissionViewModel)
                If ServerLKModelListReply_Remission.Success Then
                    For Each LKRemission As LKRemissionModel In ServerLKModelListReply_Remission.ModelList
                        LKRemissionList.Add(New LKRemissionViewModel With {
                            .LKRemissionModel = LKRemission
                        })
                    Next

                    RemissionLK = LKRemissionList
                Else
                    RemissionLK = New List(Of LKRemissionViewModel)
                End If

                RaisePropertyChanged(NameOf(AvailableRemissionLK))
                RaisePropertyChanged("Remission_DisplayName")
                RaisePropertyChanged("Remission_DisplayName")

            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' Adds lookup-only view models for a group member's billing rows without clearing existing
    ''' items; each row carries only a lookup view model, not a full model. SetSelected and the
    ''' filtered-list notification run even when the reply fails.
    ''' </summary>
    Public Async Function GetGroupMemberBillingLookupItems(GroupMemberID As Guid) As Task(Of ServerReplyContext)
        Dim GroupMemberBillingProxy As New DataProxy.GroupMemberBillingProxy
        Dim ServerLKListReply = Await GroupMemberBillingProxy.GroupMemberBillingLookupByGroupMemberIDAsync(GroupMemberID, False)

        If ServerLKListReply.Success Then

            For Each LKModel As LKGroupMemberBillingModel In ServerLKListReply.ModelList

                Dim GroupMemberBillingVM = New GroupMemberBillingViewModel(Me, True)

                Dim LKGroupMemberBillingVM As New LKGroupMemberBillingViewModel With {
                    .LKGroupMemberBillingModel = LKModel
                }

                GroupMemberBillingVM.LKViewModel = LKGroupMemberBillingVM

            Next
        End If

        SetSelected(-2, True)
        RaisePropertyChanged(NameOf(vmFilteredList))

        Return ServerLKListReply
    End Function

    ''' <summary>
    ''' When the selected item has no invoice collection yet, its invoice load is started on the
    ''' thread pool. The task is not awaited, so this method returns before the invoices are loaded,
    ''' and an item that already has a collection is not reloaded.
    ''' </summary>
    Public Overrides Sub CurrentListViewModelChanged()
        If CurrentListViewModel IsNot Nothing Then
            If CurrentListViewModel.DLInvoiceViewModelCollection Is Nothing Then
                Task.Run(Async Function()
                             Await CurrentListViewModel.LoadDLInvoiceAsync()
                         End Function)
            End If
        End If
    End Sub

#End Region

End Class
