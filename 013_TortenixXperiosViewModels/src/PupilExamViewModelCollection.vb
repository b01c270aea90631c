' Loads pupil exam records through PupilExamProxy into PupilExamViewModel items, saves their
' changes back, and supplies column captions and exam board and teacher lookup lists for binding.
' Each load method wraps the proxy's models in new PupilExamViewModel instances built with Me as
' their collection; the loops do not add them to VmList themselves. With IsDependancyViewModel
' set, the lookup properties read their lists from ParentViewModel by property name, and
' LoadLookupsAsync loads nothing. Otherwise LoadLookupsAsync fills them once, guarded by
' LookupsLoaded. UpdateListAsync runs in a fixed order: before hooks, bulk save, lookup refresh
' and sync, after hooks, and then accepting changes and dropping deleted items.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Items are matched to server records by their PupilExam Guid. The merge and duplicate checks
''' below compare on that field.
''' </summary>
Public Class PupilExamViewModelCollection
    Inherits ListBaseViewModelCollection(Of PupilExamViewModel)
#Region "Constructors"
    ''' <summary>
    ''' The root, parent and flags are assigned before InitialiseViewModel runs, so that call
    ''' already sees them. ComplexViewModel is always False for this collection.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Each caption getter first asks UserGetLabelDsc for a user-defined description, which is
    ''' written into Result by reference. When that call returns False, the caption comes from
    ''' XperiosLanguage, keyed by the column name with an English default. For example, with no user
    ''' label for Accepted, the result is GetLanguageString("Accepted", "Accepted"). When it returns
    ''' True, Result is returned exactly as that call set it.
    ''' </summary>
    Public ReadOnly Property Accepted_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("Accepted", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Accepted", "Accepted")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property AccompanistFee_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("AccompanistFee", Result) = False Then
                Return XperiosLanguage.GetLanguageString("AccompanistFee", "Accompanist Fee")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property DateOfExam_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("DateOfExam", Result) = False Then
                Return XperiosLanguage.GetLanguageString("DateOfExam", "Date Of Exam")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamBoard_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("ExamBoard", Result) = False Then
                Return XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamCode_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("ExamCode", Result) = False Then
                Return XperiosLanguage.GetLanguageString("ExamCode", "Exam Code")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamFee_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("ExamFee", Result) = False Then
                Return XperiosLanguage.GetLanguageString("ExamFee", "Exam Fee")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property Grade_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("Grade", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Grade", "Grade")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property LastLetter_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("LastLetter", Result) = False Then
                Return XperiosLanguage.GetLanguageString("LastLetter", "Last Letter")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property Length_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("Length", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Length", "Length")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property LevelAchieved_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("LevelAchieved", Result) = False Then
                Return XperiosLanguage.GetLanguageString("LevelAchieved", "Level Achieved")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property Notes_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("Notes", Result) = False Then
                Return XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If

            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Caption for the Guid key column that identifies each record throughout this collection.
    ''' </summary>
    Public ReadOnly Property PupilExam_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("PupilExam", Result) = False Then
                Return XperiosLanguage.GetLanguageString("PupilExam", "Pupil Exam")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilID_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("PupilID", Result) = False Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property RetakeNo_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("RetakeNo", Result) = False Then
                Return XperiosLanguage.GetLanguageString("RetakeNo", "Retake No")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("TeacherID", Result) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property TimeOfExam_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("TimeOfExam", Result) = False Then
                Return XperiosLanguage.GetLanguageString("TimeOfExam", "Time Of Exam")
            End If

            Return Result
        End Get
    End Property
    Public ReadOnly Property VenueFee_ColLabel As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("VenueFee", Result) = False Then
                Return XperiosLanguage.GetLanguageString("VenueFee", "Venue Fee")
            End If

            Return Result
        End Get
    End Property

#End Region

#Region " Tracking Methods "

    ''' <summary>
    ''' Adds one stage to the root's progress total only when this collection has work to save. A
    ''' collection with nothing pending adds no stage. UpdateListAsync adds the matching
    ''' UpdateProgress step only when its save list is not empty.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel Is Nothing Then Exit Sub

        ' Items whose ItemModelBase is Nothing are ignored. For example, two unchanged items and
        ' one deleted item give a count of 1, so the stage is added.
        If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count = 0 Then Exit Sub

        ' Increment Progress Meter
        RootViewModel.UpdateStages += 1
    End Sub

#End Region

#Region " Class Properties "

    ''' <summary>
    ''' Backing store used only in standalone mode. In dependency mode the getter ignores it and
    ''' reads the parent.
    ''' </summary>
    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)

    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            ' In dependency mode the list is fetched from the parent's "ExamBoardLK" property. The
            ' setter still writes the local field, but the getter does not return it in that mode.
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("ExamBoardLK")

            Return m_ExamBoardLK
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            m_ExamBoardLK = value
        End Set
    End Property

    ''' <summary>
    ''' Lookup property of active records only, will return all available references to LKExamBoardViewModel
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK")

            ' Standalone mode hands the full ExamBoardLK list and the column name "ExamBoard" to
            ' FilterLookup. Dependency mode returns the parent's AvailableExamBoardLK without
            ' filtering here.
            Return Me.FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
        End Get
    End Property

    ''' <summary>
    ''' Backing store for the teacher lookup, used only when IsDependancyViewModel is False.
    ''' </summary>
    Private m_TeacherLK As List(Of LKTeacherViewModel)

    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            ' Reads the parent's "TeacherLK" property by name, the same way as ExamBoardLK does.
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")

            Return m_TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            m_TeacherLK = value
        End Set
    End Property

    ''' <summary>
    ''' Lookup property of active records only, will return all available references to LKTeacherViewModel
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")

            ' Filtering is delegated to FilterLookup with the column name "Teacher" and the full
            ' TeacherLK list.
            Return Me.FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
        End Get
    End Property

#End Region

#Region " GetList Methods "

    ''' <summary>
    ''' Fetches one lookup row and wraps it in an item that has no item model, only an
    ''' LKPupilExamViewModel. The item is initialised and then made the current list item. On
    ''' failure, the proxy's error is copied into the reply and neither VmList nor the current item
    ''' is touched.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of PupilExamViewModel))
        Dim RetVal As New ServerObjectReplyContext(Of PupilExamViewModel)

        Using DAL As New PupilExamProxy(UseMaster, False)
            Dim ModelReply = Await DAL.PupilExamLookupItemAsync(ID)
            If ModelReply.Success = False Then
                RetVal.SetError(ModelReply.ErrorContext)
                Return RetVal
            End If

            ' The Nothing argument stands in the item-model position; the lookup data travels only
            ' in the LKPupilExamViewModel.
            Dim LookupVm As New PupilExamViewModel(Me, True, Nothing, New LKPupilExamViewModel With {.LKPupilExamModel = ModelReply.Model})

            Await LookupVm.InitialiseDataloadAsync()

            RetVal.ReplyObject = LookupVm

            ' Runs after ReplyObject is set, so the caller receives the same instance that has
            ' just become current.
            Await SetCurrentListItemAsync(LookupVm)
        End Using

        Return RetVal
    End Function

    ''' <summary>
    ''' Loads lookup rows matching Predicate, which the proxy receives unchanged. With ClearList
    ''' True the list is emptied before the call, so a failed call leaves it empty and returns the
    ''' proxy's error.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using DAL As New PupilExamProxy(UseMaster, False)
            Dim ModelReply = Await DAL.PupilExamLookupAsync(Predicate)
            If ModelReply.Success = False Then Return ModelReply.ToServerReplyContext

            For Each Model In ModelReply.ModelList
                Await New PupilExamViewModel(Me, True, Nothing, New LKPupilExamViewModel With {.LKPupilExamModel = Model}).InitialiseDataloadAsync()
            Next

        End Using

        ' Refreshes the collection while keeping the current record. The ByExamBoard, ByPupilID
        ' and ByTeacherID variants below do not make this call.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Appends lookup rows for one exam board. When ClearList is False, rows whose PupilExam
    ''' already exists are skipped. For example, if VmList holds A and the reply holds A and B, only
    ''' B is added.
    ''' </summary>
    Public Async Function GetLookupByExamBoardAsync(ExamBoard As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using DAL As New PupilExamProxy(UseMaster, False)
            Dim ModelListReply = Await DAL.PupilExamLookupByExamBoardAsync(ExamBoard)
            If ModelListReply.Success = False Then Return ModelListReply.ToServerReplyContext

            For Each Model In ModelListReply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(x) x.PupilExam = Model.PupilExam) Then Continue For
                Await New PupilExamViewModel(Me, True, Nothing, New LKPupilExamViewModel With {.LKPupilExamModel = Model}).InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow as GetLookupByExamBoardAsync, filtered by pupil. The PupilExam check keeps
    ''' appended results free of duplicates.
    ''' </summary>
    Public Async Function GetLookupByPupilIDAsync(PupilID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using DAL As New PupilExamProxy(UseMaster, False)
            Dim ModelListReply = Await DAL.PupilExamLookupByPupilIDAsync(PupilID)
            If ModelListReply.Success = False Then Return ModelListReply.ToServerReplyContext

            For Each Model In ModelListReply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(x) x.PupilExam = Model.PupilExam) Then Continue For
                Await New PupilExamViewModel(Me, True, Nothing, New LKPupilExamViewModel With {.LKPupilExamModel = Model}).InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow as GetLookupByExamBoardAsync, filtered by teacher.
    ''' </summary>
    Public Async Function GetLookupByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using DAL As New PupilExamProxy(UseMaster, False)
            Dim ModelListReply = Await DAL.PupilExamLookupByTeacherIDAsync(TeacherID)
            If ModelListReply.Success = False Then Return ModelListReply.ToServerReplyContext

            For Each Model In ModelListReply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(x) x.PupilExam = Model.PupilExam) Then Continue For
                Await New PupilExamViewModel(Me, True, Nothing, New LKPupilExamViewModel With {.LKPupilExamModel = Model}).InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext
    End Function

#End Region

#Region "GetItem Methods"

    ''' <summary>
    ''' The list is cleared only when the reply succeeds and carries a model. A failed or empty
    ''' reply leaves the existing items as they were. The proxy reply itself is returned to the
    ''' caller.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim ModelReply = Await New PupilExamProxy(UseMaster, False).GetPupilExamModelAsync(ID)
        If ModelReply.Success AndAlso ModelReply.Model IsNot Nothing Then
            ' Clear existing models
            VmList.Clear()

            ' Built from the full item model with no lookup wrapper, unlike the lookup loaders
            ' above.
            Await New PupilExamViewModel(Me, True, ModelReply.Model).InitialiseDataloadAsync()

            ' Only a standalone collection loads its own lookups. In dependency mode they come
            ' from the parent.
            If IsDependancyViewModel = False Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            RaisePropertyChanged("VmList")

            RaisePropertyChanged("VmFilteredList")
        End If

        Return ModelReply

    End Function

    ''' <summary>
    ''' Paged load in which the first page replaces the list and later pages append. For example,
    ''' Offset 0 with Take 50 clears and loads 50 records, and Offset 50 with Take 50 appends the
    ''' next 50. Lookups are not loaded here.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Using DAL As New PupilExamProxy(UseMaster, False)
            ' XperiosViewModel.IncludeArchive is passed through, so archived records follow that
            ' shared setting.
            Dim ModelListReply = Await DAL.GetPupilExamModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Clear existing models and reset paging index
            Await LoadListAsync(ModelListReply, (Offset = 0))

            ' Return Client response
            Return ModelListReply.ToServerReplyContext
        End Using

    End Function

    ''' <summary>
    ''' ClearList defaults to False here, so results append to the existing items. A failed reply
    ''' leaves VmList unchanged but is still returned, and standalone lookups are still loaded.
    ''' </summary>
    Public Async Function GetItemsByExamBoardAsync(ExamBoard As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilExamModel))

        Dim RetVal = Await New PupilExamProxy(UseMaster, False).GetPupilExamModelListByExamBoardAsync(ExamBoard)

        Await LoadListAsync(RetVal, ClearList)

        ' If this module is run by itself then try loading its lookup models
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return RetVal

    End Function

    ''' <summary>
    ''' Same pattern as GetItemsByExamBoardAsync, filtered by pupil. Unlike the lookup loaders,
    ''' there is no PupilExam duplicate check.
    ''' </summary>
    Public Async Function GetItemsByPupilIDAsync(PupilID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilExamModel))

        Dim RetVal = Await New PupilExamProxy(UseMaster, False).GetPupilExamModelListByPupilIDAsync(PupilID)

        Await LoadListAsync(RetVal, ClearList)

        ' If this module is run by itself then try loading its lookup models
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return RetVal

    End Function

    ''' <summary>
    ''' Same pattern as GetItemsByExamBoardAsync, filtered by teacher.
    ''' </summary>
    Public Async Function GetItemsByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilExamModel))

        Dim RetVal = Await New PupilExamProxy(UseMaster, False).GetPupilExamModelListByTeacherIDAsync(TeacherID)

        Await LoadListAsync(RetVal, ClearList)

        ' If this module is run by itself then try loading its lookup models
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return RetVal

    End Function

#End Region

#Region " Load ViewModel Methods "

    ''' <summary>
    ''' On an unsuccessful reply the method does nothing: no clear, no load and no notification.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of PupilExamModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()

            For Each Model In ServerReply.ModelList
                Await New PupilExamViewModel(Me, True, Model, Nothing).InitialiseDataloadAsync()
            Next

            ' Notify the View that the collection has changed
            RaisePropertyChanged("VmList")
            ' The notifications are raised once, after the whole loop, rather than once per item.
            RaisePropertyChanged("VmFilteredList")
        End If

    End Function

    ''' <summary>
    ''' Merges a supplied model list by PupilExam. A matching existing item has its ItemModel
    ''' replaced; otherwise a new item is created. Both kinds of item are then initialised and have
    ''' their linked tables loaded. Items missing from ItemList are kept, no change notification is
    ''' raised, and an empty list does nothing.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of PupilExamModel)) As Task

        Dim CurrentVm As PupilExamViewModel

        For Each ItemModel In ItemList

            ' Check if ViewModel already exists for this model ID
            CurrentVm = Me.VmList.Where(Function(x) x.PupilExam = ItemModel.PupilExam).FirstOrDefault

            'If not then create a new instance, otherwise assign the item model to the existing ViewModel
            If CurrentVm Is Nothing Then
                ' The new item receives Me, so it joins this collection without an explicit add
                ' here.
                CurrentVm = New PupilExamViewModel(Me, True, ItemModel)

            Else
                CurrentVm.ItemModel = ItemModel

            End If

            ' Runs for replaced items too, so they rebuild their state from the new model.
            Await CurrentVm.InitialiseDataloadAsync()

            Await CurrentVm.GetLinkedTablesAsync()
        Next

    End Function

#End Region

#Region " Save Methods "

    ''' <summary>
    ''' ObjectStateAction decides, through IsUpdateRequired, which items count as needing a save.
    ''' Any failing step returns its reply at once, and later steps do not run.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Auto) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim DAL As New PupilExamProxy(UseMaster, False)
        Dim LookupSaveList As New List(Of PupilExamModel)
        Dim DeleteList As New List(Of Guid)

        ' Execute any pre update code within the view model
        For Each CurrentVm In Me.VmList
            ' Every item runs this hook, changed or not. A failure here aborts before anything is
            ' sent to the server.
            ServerReply = Await CurrentVm.BeforeUpdateProcessUserCodeAsync

            If ServerReply.Success = False Then Return ServerReply
        Next

        ' Execute any pre update code within the view model
        For Each CurrentVm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ' Only items that need an update run this second hook, and again only before any save.
            ServerReply = Await CurrentVm.BeforeUpdateUserCodeAsync

            If ServerReply.Success = False Then Return ServerReply
        Next

        ' Create a model list to action the update via the DAL
        Dim SaveList As List(Of PupilExamModel) = (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(PupilExamViewModel) PupilExamViewModel.ItemModel).ToList

        ' When nothing needs saving, the save, lookup and after-update steps are skipped, and only
        ' the after-process hooks and the final accept step run.
        If SaveList.Count > 0 Then
            ' Action the UpdateList within the DAL, convert the propogated response back to a server response
            ServerReply = Await DAL.UpdatePupilExamModelListAsync(SaveList)

            If ServerReply.Success = False Then Return ServerReply

            ' Lookup item will be set as modified if any lookup item has been modified
            ' Flag linked lookup items as modified if this parent record has changed
            If ServerReply.Success Then

                ' Update Linked Lookup Tables
                For Each CurrentVm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    ' Each saved item's lookup row is read back from the server and replaces its
                    ' LKPupilExamModel. A failed or empty read is ignored, and that item keeps its
                    ' old lookup data.
                    With CurrentVm
                        Dim LookupReply = Await DAL.PupilExamLookupItemAsync(.PupilExam)
                        If LookupReply.Success AndAlso .LKPupilExamViewModel IsNot Nothing AndAlso LookupReply.Model IsNot Nothing Then
                            .LKPupilExamViewModel.LKPupilExamModel = LookupReply.Model
                        End If
                    End With
                Next

            End If

            ' Update Lookups
            For Each CurrentVm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

                ' Sync entries are built only for items whose lookup wrapper has ModifyProperties
                ' set. Added or modified items get a copy of all 17 fields, and deleted items
                ' contribute only their PupilExam Guid.
                If CurrentVm.LKPupilExamViewModel IsNot Nothing AndAlso CurrentVm.LKPupilExamViewModel.ModifyProperties Then
                    ' Object states are still the pre-accept states here, because AcceptAllChanges
                    ' runs only at the very end of this method.
                    If CurrentVm.ItemModel.IsAddedOrModified Then
                        Dim lkModel = New PupilExamModel With {.PupilExam = CurrentVm.PupilExam,
                                                               .ExamCode = CurrentVm.ExamCode,
                                                               .RetakeNo = CurrentVm.RetakeNo,
                                                               .ExamFee = CurrentVm.ExamFee,
                                                               .AccompanistFee = CurrentVm.AccompanistFee,
                                                               .VenueFee = CurrentVm.VenueFee,
                                                               .DateOfExam = CurrentVm.DateOfExam,
                                                               .TimeOfExam = CurrentVm.TimeOfExam,
                                                               .Length = CurrentVm.Length,
                                                               .Notes = CurrentVm.Notes,
                                                               .Accepted = CurrentVm.Accepted,
                                                               .LevelAchieved = CurrentVm.LevelAchieved,
                                                               .LastLetter = CurrentVm.LastLetter,
                                                               .PupilID = CurrentVm.PupilID,
                                                               .ExamBoard = CurrentVm.ExamBoard,
                                                               .TeacherID = CurrentVm.TeacherID,
                                                               .Grade = CurrentVm.Grade}

                        LookupSaveList.Add(lkModel)

                    ElseIf CurrentVm.ItemModelBase.IsDeleted Then
                        DeleteList.Add(CurrentVm.PupilExam)
                    End If
                End If
            Next

            If LookupSaveList.Count > 0 Then
                ' The sync update runs before the sync delete, and either failure ends the save.
                ServerReply = Await DAL.UpdatePupilExamListToSyncAsync(True, LookupSaveList)

                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If

            If DeleteList.Count > 0 Then
                ServerReply = Await DAL.DeletePupilExamListToSyncAsync(True, DeleteList)

                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If

            ' Update Dependancies
            ' Execute any post update code within the view model
            For Each CurrentVm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ' After-update hooks run only for items that were added, modified or deleted.
                ServerReply = Await CurrentVm.AfterUpdateUserCodeAsync

                If ServerReply.Success = False Then Return ServerReply
            Next

            ' Increment progress meter
            If RootViewModel IsNot Nothing Then
                ' Increment Progress Meter
                RootViewModel.UpdateProgress += 1
            End If
        End If

        ' Execute any post update code within the view model
        For Each CurrentVm In Me.VmList
            ' The after-process hooks run for every item, whether or not a save took place.
            ServerReply = Await CurrentVm.AfterUpdateProcessUserCodeAsync

            ' On failure, only the failing item is marked unmodified before returning, and no
            ' later item is accepted.
            If ServerReply.Success = False Then CurrentVm.Modified = False : Return ServerReply
        Next

        ' Parse through any modified VMs and accept all changes to the VM
        For Each CurrentItem In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' The query is copied with ToList first because deleted items are removed from VmList
            ' inside this loop.
            CurrentItem.ItemModel.AcceptAllChanges()

            ' Items whose state reads Deleted after AcceptAllChanges are removed from the
            ' collection.
            If CurrentItem.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                ' Remove deleted records from VmList
                Me.VmList.Remove(CurrentItem)
            End If
        Next

        ' This is the reply from the last step that ran, or a new empty reply when VmList has no
        ' items.
        Return ServerReply
    End Function

#End Region

#Region " LookupViewModel Methods "

    ''' <summary>
    ''' Overriden method called via LoadLookups
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Once LookupsLoaded is True, later calls return immediately, so LookupsLoaded must be
        ' reset before the lookups can be reloaded.
        If LookupsLoaded Then Return True

        ' In dependency mode nothing is fetched, because the getters read the parent, but
        ' LookupsLoaded is still set to True below.
        If IsDependancyViewModel = False Then

            Dim ModelListReply As ServerLKModelListReplyContext(Of LKExamBoardModel)
            Dim LookupVmList As List(Of LKExamBoardViewModel)

            ' Initialise the Lookup Reply
            ModelListReply = Await New ExamBoardProxy(UseMaster, False).ExamBoardLookupAsync("")
            LookupVmList = New List(Of LKExamBoardViewModel)

            ' A failed fetch stores an empty list rather than Nothing, so FilterLookup and the
            ' bindings always receive a list.
            If ModelListReply.Success Then
                For Each Model In ModelListReply.ModelList
                    LookupVmList.Add(New LKExamBoardViewModel With {.LKExamBoardModel = Model})
                Next

                ExamBoardLK = LookupVmList
            Else
                ExamBoardLK = New List(Of LKExamBoardViewModel)
            End If

            ' Bound views are told to re-read the filtered list and the exam board display name.
            RaisePropertyChanged("AvailableExamBoardLK")
            RaisePropertyChanged("ExamBoard_DisplayName")

            Dim ModelListReply2 As ServerLKModelListReplyContext(Of LKTeacherModel)
            Dim LookupVmList2 As List(Of LKTeacherViewModel)

            ' Initialise the Lookup Reply
            ModelListReply2 = Await New TeacherProxy(UseMaster, False).TeacherLookupAsync("")
            LookupVmList2 = New List(Of LKTeacherViewModel)

            ' A failure here is handled the same way as for exam boards, and the teacher list does
            ' not depend on the exam board result.
            If ModelListReply2.Success Then
                For Each Model In ModelListReply2.ModelList
                    LookupVmList2.Add(New LKTeacherViewModel With {.LKTeacherModel = Model})
                Next

                TeacherLK = LookupVmList2
            Else
                TeacherLK = New List(Of LKTeacherViewModel)
            End If

            RaisePropertyChanged("AvailableTeacherLK")
            RaisePropertyChanged("TeacherID_DisplayName")
        End If

        ' Set even when both fetches failed, so the lookups are not retried until this flag is
        ' cleared.
        LookupsLoaded = True

        Return True
    End Function

#End Region

End Class
