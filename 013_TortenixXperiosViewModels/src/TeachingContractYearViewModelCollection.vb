' Keeps a list of teaching contract year view models, fills it from TeachingContractYearProxy and
' sends edited items back through the same proxy. Items reach VmList only through view models
' built with this collection as owner and then initialised; nothing here adds to VmList directly.
' The academic year and teaching contract lookup lists are held in this collection when it stands
' alone. When IsDependancyViewModel is True, they are read by property name from the parent view
' model instead. Saving runs in order: send the changed items, run each item's after-update code,
' then accept the changes and drop the deleted rows.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class TeachingContractYearViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeachingContractYearViewModel)

    ''' <summary>
    ''' Used only when IsDependancyViewModel is False; in dependent mode the getters ignore these
    ''' fields and read from the parent.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_TeachingContractLK As List(Of LKTeachingContractViewModel)

    ''' <summary>
    ''' Root, parent and dependency mode are all set before InitialiseViewModel runs. By default the
    ''' collection is dependent, so it takes its lookups from the parent rather than loading its
    ''' own.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False

        InitialiseViewModel()

    End Sub

#Region " Public Shared Properties "

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every _ColLabel property works the same way: a user-defined label from UserGetLabelDsc wins,
    ''' and only when that returns False does it fall back to the language string, whose second
    ''' argument is the English default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            Dim LabelDsc = ""
            If Not (UserGetLabelDsc("AcademicYear", LabelDsc)) Then LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactHours_ColLabel As String
        Get
            Dim LabelDsc = ""
            If Not (UserGetLabelDsc("ContactHours", LabelDsc)) Then LabelDsc = XperiosLanguage.GetLanguageString("ContactHours", "Contact Hours")

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContractedWeeks_ColLabel As String
        Get
            Dim LabelDsc = ""
            If Not (UserGetLabelDsc("ContractedWeeks", LabelDsc)) Then LabelDsc = XperiosLanguage.GetLanguageString("ContractedWeeks", "Contracted Weeks")

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property OtherDirectedHours_ColLabel As String
        Get
            Dim LabelDsc = ""
            If Not (UserGetLabelDsc("OtherDirectedHours", LabelDsc)) Then LabelDsc = XperiosLanguage.GetLanguageString("OtherDirectedHours", "Other Directed Hours")

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ColLabel As String
        Get
            Dim LabelDsc = ""
            If Not (UserGetLabelDsc("TeachingContract", LabelDsc)) Then LabelDsc = XperiosLanguage.GetLanguageString("TeachingContract", "Teaching Contract")

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TeachingContractYear_ColLabel As String
        Get
            Dim LabelDsc = ""
            If Not (UserGetLabelDsc("TeachingContractYear", LabelDsc)) Then LabelDsc = XperiosLanguage.GetLanguageString("TeachingContractYear", "Teaching Contract Year")

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property UnprogrammedHours_ColLabel As String
        Get
            Dim LabelDsc = ""
            If Not (UserGetLabelDsc("UnprogrammedHours", LabelDsc)) Then LabelDsc = XperiosLanguage.GetLanguageString("UnprogrammedHours", "Unprogrammed Hours")

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property WorkingWeeks_ColLabel As String
        Get
            Dim LabelDsc = ""
            If Not (UserGetLabelDsc("WorkingWeeks", LabelDsc)) Then LabelDsc = XperiosLanguage.GetLanguageString("WorkingWeeks", "Working Weeks")

            Return LabelDsc
        End Get
    End Property
#End Region

#Region " Public Functions "

#End Region

    ''' <summary>
    ''' Adds at most one stage per call, not one per item. For example, three modified items raise
    ''' UpdateStages by 1, and a list with no pending changes leaves it alone. It does nothing when
    ''' there is no root.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            If (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count > 0 Then

                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#Region " Public Properties "

    ''' <summary>
    ''' The setter always writes the field, even in dependent mode, where the getter never returns
    ''' it.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            End If

            Return m_AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            m_AcademicYearLK = value
        End Set

    End Property

    ''' <summary>
    ''' In dependent mode the parent's filtered list is returned as is. Otherwise the full lookup is
    ''' passed to FilterLookup under the column name "AcademicYear".
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            End If

            Return FilterLookup("AcademicYear", AcademicYearLK)

        End Get
    End Property

    Public Property TeachingContractLK As List(Of LKTeachingContractViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeachingContractViewModel))("TeachingContractLK")
            End If

            Return m_TeachingContractLK
        End Get
        Set(value As List(Of LKTeachingContractViewModel))
            m_TeachingContractLK = value
        End Set

    End Property

    ''' <summary>
    ''' Same pattern as AvailableAcademicYearLK, using the "TeachingContract" column name.
    ''' </summary>
    Public ReadOnly Property AvailableTeachingContractLK As List(Of LKTeachingContractViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeachingContractViewModel))("AvailableTeachingContractLK")
            End If

            Return FilterLookup("TeachingContract", TeachingContractLK)

        End Get
    End Property

#End Region

#Region " Data Functions "
    ''' <summary>
    ''' The list is cleared only when the reply succeeds and carries a model. On failure, or when no
    ''' model is returned, the existing items stay. The reply is returned either way so the caller
    ''' can check Success.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim ServerModelReply = Await New TeachingContractYearProxy(UseMaster, False).GetTeachingContractYearModelAsync(ID)

        If ServerModelReply.Success Then
            If ServerModelReply.Model IsNot Nothing Then

                VmList.Clear()

                ' The new view model is not kept in a local variable; it gets into VmList through
                ' its owner, Me.
                Await New TeachingContractYearViewModel(Me, True, ServerModelReply.Model, Nothing, False).InitialiseDataloadAsync()

                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookupsAsync()
                End If

                RaisePropertyChanged("VmList")
                RaisePropertyChanged("VmFilteredList")

            End If
        End If

        Return ServerModelReply
    End Function

    ''' <summary>
    ''' Paging works through Offset. Offset 0 replaces the list, and any other offset appends. For
    ''' example, (0, 50) then (50, 50) gives up to 100 items. Unlike the other fetch methods, this
    ''' one does not load lookups.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Using Proxy As New TeachingContractYearProxy(UseMaster, False)

            Dim ServerModelListReply = Await Proxy.GetTeachingContractYearModelListAsync(IncludeArchive, Offset, Take)

            Await LoadListAsync(ServerModelListReply, Offset = 0)

            Return ServerModelListReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False, so repeated calls add their results after the existing items.
    ''' </summary>
    Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeachingContractYearModel))

        Dim ServerModelListReply = Await New TeachingContractYearProxy(UseMaster, False).GetTeachingContractYearModelListByAcademicYearAsync(AcademicYear)

        Await LoadListAsync(ServerModelListReply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerModelListReply
    End Function
    Public Async Function GetItemsByTeachingContractAsync(TeachingContract As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeachingContractYearModel))

        Dim ServerModelListReply = Await New TeachingContractYearProxy(UseMaster, False).GetTeachingContractYearModelListByTeachingContractAsync(TeachingContract)

        Await LoadListAsync(ServerModelListReply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerModelListReply
    End Function
    Public Async Function GetItemsByTeachingContractAcademicYearAsync(TeachingContract As Guid, AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeachingContractYearModel))

        Dim ServerModelListReply = Await New TeachingContractYearProxy(UseMaster, False).GetTeachingContractYearModelListByTeachingContractAcademicYearAsync(TeachingContract, AcademicYear)

        Await LoadListAsync(ServerModelListReply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerModelListReply
    End Function
    ''' <summary>
    ''' A failed reply leaves VmList untouched, including not clearing it, and raises no change
    ''' notifications.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeachingContractYearModel), Optional ClearList As Boolean = True) As Task

        If ServerReply.Success Then

            If ClearList Then
                VmList.Clear()
            End If

            For Each item In ServerReply.ModelList

                Await New TeachingContractYearViewModel(Me, True, item, Nothing, False).InitialiseDataloadAsync()

            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If
    End Function

    ''' <summary>
    ''' Existing view models are matched on the TeachingContractYear key. A match gets the new model
    ''' swapped in, and an unmatched item gets a fresh view model. Both are then re-initialised and
    ''' load their linked tables. View models whose key is absent from ItemList are not removed, and
    ''' no property change is raised.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of TeachingContractYearModel)) As Task

        For Each item In ItemList

            Dim Vm = (From x In VmList Where x.TeachingContractYear = item.TeachingContractYear).FirstOrDefault

            If Vm Is Nothing Then
                Vm = New TeachingContractYearViewModel(Me, True, item, Nothing, False)
            Else
                Vm.ItemModel = item
            End If

            Await Vm.InitialiseDataloadAsync
            Await Vm.GetLinkedTablesAsync()

        Next

    End Function

    ''' <summary>
    ''' Only items whose IsUpdateRequired passes for ObjectStateAction are sent, and all of them go
    ''' in one batch call. If the batch fails, the method returns before AcceptAllChanges, so the
    ''' items keep their pending state and can be sent again.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.NotSet) As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext

        Dim Proxy As New TeachingContractYearProxy(UseMaster, False)

        Dim ItemList = VmList.Where(Function(TeachingContractYearViewModel) TeachingContractYearViewModel.ItemModelBase IsNot Nothing AndAlso TeachingContractYearViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(TeachingContractYearViewModel) TeachingContractYearViewModel.ItemModel).ToList

        If ItemList.Count > 0 Then

            ServerReply = Await Proxy.UpdateTeachingContractYearModelListAsync(ItemList)

            If Not ServerReply.Success Then Return ServerReply

            ' Post-update user code runs only for items flagged WasAddedOrModifiedOrDeleted, and
            ' the first failure stops the loop.
            For Each item In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await item.AfterUpdateUserCodeAsync
                If Not ServerReply.Success Then Return ServerReply
            Next

            ' UpdateProgress moves by one per batch sent, matching the single stage added by
            ' IncrementUpdateStages.
            If Me.RootViewModel IsNot Nothing Then Me.RootViewModel.UpdateProgress += 1

        End If

        ' This runs for every item, even when nothing was sent. On a failure, that item's Modified
        ' flag is cleared before returning, and the items after it are skipped.
        For Each item In VmList
            ServerReply = Await item.AfterUpdateProcessUserCodeAsync
            If Not ServerReply.Success Then
                item.Modified = False
                Return ServerReply
            End If
        Next

        ' ToList takes a snapshot first, so removing deleted items from VmList does not change the
        ' sequence being looped over. Items whose accepted state is DeletedAndAccepted are dropped
        ' from the list.
        For Each Item In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

            Item.ItemModel.AcceptAllChanges()

            If Item.ItemModel.ObjectState = DataEnums.ObjectStateEnum.DeletedAndAccepted Then
                VmList.Remove(Item)
            End If
        Next

        ' This is the last reply assigned. With nothing to send and an empty list, it is the
        ' default ServerReplyContext created at the start.
        Return ServerReply
    End Function

    ''' <summary>
    ''' This only fetches once per collection, because LookupsLoaded guards it. In dependent mode it
    ''' fetches nothing and only sets the flag. It always returns True, even when a lookup call
    ''' fails.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not LookupsLoaded Then

            If Not IsDependancyViewModel Then

                Dim ModelListReply = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("")

                Dim ViewModelList As New List(Of LKAcademicYearViewModel)

                If ModelListReply.Success Then

                    For Each item In ModelListReply.ModelList
                        ViewModelList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = item})
                    Next

                    Me.AcademicYearLK = ViewModelList

                Else
                    ' A failed lookup leaves an empty list rather than Nothing, so the Available
                    ' properties have a list to filter.
                    Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
                End If

                ' Tells bound views to re-read the filtered lookup and the display name now that
                ' the source list has changed.
                RaisePropertyChanged("AvailableAcademicYearLK")
                RaisePropertyChanged("AcademicYear_DisplayName")

                Dim ModelListReply1 = Await New TeachingContractProxy(UseMaster, False).TeachingContractLookupAsync("")

                Dim ViewModelList1 As New List(Of LKTeachingContractViewModel)

                If ModelListReply1.Success Then

                    For Each item In ModelListReply1.ModelList
                        ViewModelList1.Add(New LKTeachingContractViewModel With {.LKTeachingContractModel = item})
                    Next

                    Me.TeachingContractLK = ViewModelList1

                Else
                    Me.TeachingContractLK = New List(Of LKTeachingContractViewModel)
                End If

                RaisePropertyChanged("AvailableTeachingContractLK")
                RaisePropertyChanged("TeachingContract_DisplayName")

            End If

            ' This is set even when a lookup failed, so a later call will not retry the fetch.
            LookupsLoaded = True

        End If

        Return True


    End Function
#End Region

#Region " Private Functions "

#End Region


End Class
