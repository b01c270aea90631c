' Keeps a list of ExamBoardGradeViewModel items and moves them between the screen and the server
' through ExamBoardGradeProxy. The loaders fill the list from lookup records, from a single full
' record, from a paged list or from all grades of one exam board. Every loader fills VmList only
' by constructing view models with this collection as their owner and awaiting
' InitialiseDataloadAsync; none adds to VmList directly. UpdateListAsync saves in a fixed order:
' pre-update hooks, the batch save, lookup refresh, sync lists, post-update hooks, then accepting
' changes. The root view model's UpdateStages and UpdateProgress counters are shared with other
' collections.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ExamBoardGradeViewModelCollection
  Inherits ListBaseViewModelCollection(Of ExamBoardGradeViewModel)

  ''' <summary>
  ''' The root is set before the parent and the flags, and InitialiseViewModel runs last.
  ''' IsDependancyViewModel defaults to True, which makes GetItemAsync and GetItemsByExamBoardAsync
  ''' skip LoadLookupsAsync.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, _
                 ParentViewModel As IUpdateableViewModel, _
                 Optional IsDependancyViewModel As Boolean = True)

    MyBase.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    ComplexViewModel = False

    InitialiseViewModel()

  End Sub

#Region "Column Labels"

  ''' <summary>
  ''' Each label getter first tries a user-defined label through UserGetLabelDsc; only if that
  ''' returns False does it fall back to the language string, whose second argument is the English
  ''' default.
  ''' </summary>
  Public ReadOnly Property Archive_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Archive", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ExamBoard", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamBoardGrade_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ExamBoardGrade", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ExamBoardGradeDsc_ColLabel As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("ExamBoardGradeDsc", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
      End If
      Return LabelDsc
    End Get
  End Property

#End Region

#Region "Notification Methods"

  ''' <summary>
  ''' Notifies this collection object that update stages
  ''' are to be tracked.
  ''' </summary>
  ''' <remarks>The root view model property UpdateStages 
  ''' is incremented with one if child items have changed 
  ''' requiring updates.</remarks>
  Public Sub IncrementUpdateStages()

    ' Adds exactly one stage however many items changed, so three modified grades still give +1.
    ' Nothing is added when there is no root or no item is added, modified or deleted.
    If Me.RootViewModel IsNot Nothing Then
      If Me.VmList.
         Where(Function(x) (x.ItemModelBase IsNot Nothing) AndAlso (x.ItemModelBase.IsAddedOrModifiedOrDeleted())).
         Count > 0 Then
        Me.RootViewModel.UpdateStages += 1
      End If
    End If

  End Sub

#End Region

#Region "Db Methods"

  'Returns read only filtered list of current view model list.
  Public Overrides Function GetFilteredList() As IEnumerable(Of ExamBoardGradeViewModel)

    ' The query is lazy, so each enumeration reflects the current VmList and hides archived grades
    ' whatever IncludeArchive was when loading.
    Return VmList.
           Where(Function(x) x.ItemModel.Archive = False)

  End Function

  Public ReadOnly Property Grades_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("Grades_ToolTip", "Maintain a list of Grades for this Exam Board")
    End Get
  End Property

  ''' <summary>
  ''' Asynchronously gets a list of LK (lookup) 
  ''' records and assigns to ItemLKList. 
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "",
                                           Optional ClearList As Boolean = True) _
    As Task(Of ServerReplyContext)

    Try

      ' The list is cleared before the server call, so a failed lookup leaves the list empty
      ' rather than unchanged.
      If ClearList Then Me.VmList.Clear()

      Using dp As New ExamBoardGradeProxy(Me.UseMaster, False)

        Dim Results = Await dp.ExamBoardGradeLookupAsync(Predicate)

        If Not Results.Success Then
          ' Early return on failure also skips RefreshCollectionList.
          Return Results.ToServerReplyContext
        End If

        ' Lookup items carry only the LK model; the full ExamBoardGradeModel argument is Nothing.
        For Each cvModel As LKExamBoardGradeModel In Results.ModelList
          Await New ExamBoardGradeViewModel(Me,
                                            True,
                                            Nothing,
                                            New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = cvModel},
                                            False) _
                  .InitialiseDataloadAsync()
        Next

      End Using

      ' Only this lookup loader calls RefreshCollectionList; GetLookupByExamBoardAsync does not.
      RefreshCollectionList()

      Return New ServerReplyContext

    Catch ex As Exception
      Throw
    End Try

  End Function

  Public Async Function GetLookupByExamBoardAsync(ExamBoard As Guid,
                                                  Optional ClearList As Boolean = True) _
    As Task(Of ServerReplyContext)

    Try

      If ClearList Then Me.VmList.Clear()

      Using dp As New ExamBoardGradeProxy(Me.UseMaster, False)

        Dim Results = Await dp.ExamBoardGradeLookupByExamBoardAsync(ExamBoard)

        If Not Results.Success Then
          Return Results.ToServerReplyContext
        End If

        For Each cvModel As LKExamBoardGradeModel In Results.ModelList

          ' When appending (ClearList False), grades whose key is already listed are skipped. For
          ' example, with grades A and B present and the server returning B and C, only C is
          ' added. When ClearList is True the list was just emptied, so the check is bypassed.
          If ClearList OrElse Me.VmList.Any(Function(x) x.ExamBoardGrade = cvModel.ExamBoardGrade) = False Then
            Await New ExamBoardGradeViewModel(Me,
                                              True,
                                              Nothing,
                                              New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = cvModel},
                                              False) _
                    .InitialiseDataloadAsync()
          End If
        Next

      End Using

      Return New ServerReplyContext

    Catch ex As Exception
      Throw
    End Try

  End Function

  Public Async Function GetItemAsync([ID] As Guid) As Task(Of ServerReplyContext)

    Try

      Dim dp As New ExamBoardGradeProxy(Me.UseMaster, False)

      Dim Results = Await dp.GetExamBoardGradeModelAsync([ID])

      ' The list is replaced only when the server returns a model; on failure or a Nothing model
      ' the existing list stays as it was and the reply is still returned.
      If Results.Success AndAlso Results.Model IsNot Nothing Then

        Me.VmList.Clear()
        Await New ExamBoardGradeViewModel(Me,
                                          True,
                                          Results.Model,
                                          Nothing,
                                          False) _
                .InitialiseDataloadAsync()

        ' Dependency collections rely on their parent for lookups, so only stand-alone collections
        ' load them here.
        If Not Me.IsDependancyViewModel Then
          With Me
            'Load any new or updated lookup values.
            .LookupsLoaded = Await Me.LoadLookupsAsync
          End With
        End If

        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")

      End If

      Return Results

    Catch ex As Exception
      Throw
    End Try

  End Function

  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

    Try

      Using dp As New ExamBoardGradeProxy(Me.UseMaster, False)

        ' Paging rule: Offset 0 replaces the list and any later page appends. For example, Offset
        ' 0 Take 50 then Offset 50 Take 50 yields up to 100 items.
        Dim Results = Await dp.GetExamBoardGradeModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

        Await LoadListAsync(Results, Offset = 0)

        Return Results.ToServerReplyContext

      End Using

    Catch ex As Exception
      Throw
    End Try

  End Function

  Public Async Function GetItemsByExamBoardAsync(ExamBoard As Guid, Optional ClearList As Boolean = False) _
                        As Task(Of ServerModelListReplyContext(Of ExamBoardGradeModel))

    Try

      Dim dp As New ExamBoardGradeProxy(Me.UseMaster, False)

      Dim Results = Await dp.GetExamBoardGradeModelListByExamBoardAsync(ExamBoard)

      ' ClearList defaults to False here and LoadListAsync has no duplicate check, so repeated
      ' calls for the same exam board append the same grades again.
      Await LoadListAsync(Results, ClearList)

      If Not Me.IsDependancyViewModel Then
        With Me
          'Load any new or updated lookup values.
          .LookupsLoaded = Await Me.LoadLookupsAsync
        End With
      End If

      Return Results

    Catch ex As Exception
      Throw
    End Try

  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ExamBoardGradeModel), _
                                       Optional ClearList As Boolean = True) As Task

    ' A failed reply changes nothing and raises no change notifications; callers must inspect the
    ' reply they passed in.
    If ServerReply.Success Then

      If ClearList Then Me.VmList.Clear()

      For Each cvModel As ExamBoardGradeModel In ServerReply.ModelList
        Await New ExamBoardGradeViewModel(Me, True, cvModel, Nothing, False) _
                  .InitialiseDataloadAsync()
      Next

      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")

    End If

  End Function

  ''' <summary>
  ''' Merges by ExamBoardGrade key: an existing view model gets the new model and a missing one is
  ''' created. Items absent from ItemList are left in place. Each one is reinitialised and has its
  ''' linked tables loaded.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of ExamBoardGradeModel)) As Task

      For Each cvModel As ExamBoardGradeModel In ItemList
        Dim fvm As ExamBoardGradeViewModel = Me.VmList.
                                       Where(Function(x) x.ExamBoardGrade = cvModel.ExamBoardGrade).
                                       FirstOrDefault

        If fvm Is Nothing Then
          fvm = New ExamBoardGradeViewModel(Me, True, cvModel, Nothing, False)
        Else
          fvm.ItemModel = cvModel
        End If

      Await fvm.InitialiseDataloadAsync
      Await fvm.GetLinkedTablesAsync

    Next

  End Function

  ''' <summary>
  ''' Asynchronously updates or adds list.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.IsAddOrModOrDel) As Task(Of ServerReplyContext)

    Try

      Dim sCtx As New ServerReplyContext

      Dim dp As New ExamBoardGradeProxy(Me.UseMaster, False)

      Dim ModifiedList As New List(Of ExamBoardGradeModel)
      Dim DeletedList As New List(Of Guid)

      ' The first hook runs on every item regardless of state; any failure aborts before anything
      ' is sent to the server.
      For Each cvm In Me.VmList

        sCtx = Await cvm.BeforeUpdateProcessUserCodeAsync

        If Not sCtx.Success Then
          Return sCtx
        End If

      Next
      ' The second hook runs only on items that the ObjectStateAction filter marks for update.
      For Each cvm In Me.VmList.
                      Where(Function(x) (x.ItemModelBase IsNot Nothing) AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

        sCtx = Await cvm.BeforeUpdateUserCodeAsync

        If Not sCtx.Success Then
          Return sCtx
        End If

      Next

      'Extracts the Live list ready for the database update.
      Dim CurrentItemList = (From i As ExamBoardGradeViewModel In Me.VmList
                             Where (i.ItemModelBase IsNot Nothing) AndAlso i.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                             Select i.ItemModel).
                         ToList

      ' With nothing to save, the server update, lookup refresh, sync lists and UpdateProgress are
      ' all skipped. The after-process hooks and the accept loop below still run.
      If CurrentItemList.Count > 0 Then
        sCtx = Await dp.UpdateExamBoardGradeModelListAsync(CurrentItemList)
        If sCtx.Success = False Then
          Return sCtx
        End If

        If sCtx.Success Then

          ' After a successful save, the lookup model of each added or modified item is refetched
          ' so its LK view shows server-side values.
          For Each cvm In Me.VmList.
                          Where(Function(x) (x.ItemModelBase IsNot Nothing) AndAlso x.ItemModelBase.WasAddedOrModified())

            Dim LKListSyncCtx = Await dp.ExamBoardGradeLookupItemAsync(cvm.ExamBoardGrade)
            If LKListSyncCtx.Success AndAlso cvm.LKExamBoardGradeViewModel IsNot Nothing AndAlso LKListSyncCtx.Model IsNot Nothing Then
              cvm.LKExamBoardGradeViewModel.LKExamBoardGradeModel = LKListSyncCtx.Model
            End If

          Next

        Else
          Return sCtx
        End If

        'Update the list of Modified values to the original list.
        For Each cItem In Me.VmList.
                          Where(Function(x) (x.ItemModelBase IsNot Nothing) AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

          ' Sync entries are built only for items that have an LK view model with ModifyProperties
          ' set. Modified items send a copy of their four key fields; deleted items send only
          ' their key.
          If cItem.LKExamBoardGradeViewModel IsNot Nothing Then
            If cItem.LKExamBoardGradeViewModel.ModifyProperties Then

              If cItem.ItemModel.IsAddedOrModified Then
                Dim MergeModel As New ExamBoardGradeModel

                MergeModel.ExamBoardGrade = cItem.ExamBoardGrade
                MergeModel.ExamBoardGradeDsc = cItem.ExamBoardGradeDsc
                MergeModel.ExamBoard = cItem.ExamBoard
                MergeModel.Archive = cItem.Archive

                ModifiedList.Add(MergeModel)
              ElseIf cItem.ItemModelBase.IsDeleted Then
                DeletedList.Add(cItem.ExamBoardGrade)
              End If

            End If
          End If

        Next

        ' Modified entries are synced before deletions. A failure in either returns early, so the
        ' after-update hooks and AcceptAllChanges never run and items keep their pending state.
        If ModifiedList.Count > 0 Then
          sCtx = Await dp.UpdateExamBoardGradeListToSyncAsync(True, ModifiedList)
          If sCtx.Success = False Then
            Return sCtx
          End If
        End If
        If DeletedList.Count > 0 Then
          sCtx = Await dp.DeleteExamBoardGradeListToSyncAsync(True, DeletedList)
          If sCtx.Success = False Then
            Return sCtx
          End If
        End If

        'Updates any records meeting the ObjectState requirement
        For Each cvm In Me.VmList.
                        Where(Function(x) (x.ItemModelBase IsNot Nothing) AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())

          sCtx = Await cvm.AfterUpdateUserCodeAsync

          If Not sCtx.Success Then
            Return sCtx
          End If
        Next

        ' Progress rises by one per successful batch save, not per item.
        If Me.RootViewModel IsNot Nothing Then
          Me.RootViewModel.UpdateProgress += 1
        End If

      End If

      ' Runs for every item after the save so hooks can use server-assigned identity values. The
      ' first failure clears that item's Modified flag and stops the remaining hooks.
      For Each cvm In Me.VmList

        'Tasks executed after server update.
        'Allows for tasks dependant on SCOPE_IDENTITY() values.
        sCtx = Await cvm.AfterUpdateProcessUserCodeAsync

        If Not sCtx.Success Then
          cvm.Modified = False
          Return sCtx
        End If

      Next

      ' ToList copies the matches first, because items in the Removed state are taken out of
      ' VmList inside the loop and removing from the list being enumerated would break it.
      For Each cvm In Me.VmList.
                      Where(Function(x) (x.ItemModelBase IsNot Nothing) AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).
                      ToList
        cvm.ItemModel.AcceptAllChanges()
        If cvm.ItemModel.ObjectState = ObjectStateEnum.Removed Then
          Me.VmList.Remove(cvm)
        End If
      Next

      ' The result is the last context assigned, normally from the final after-process hook.
      Return sCtx

    Catch ex As Exception
      Throw
    End Try

  End Function

#End Region

#Region "Db Lookup"

  ''' <summary>
  ''' This collection has no lookups of its own, so it always reports them as loaded.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    Return Await Task.FromResult(True)

  End Function

  ''' <summary>
  ''' Builds a view model from the lookup record alone, with no full model, and makes it the current
  ''' list item. A failed lookup copies the server's error context into the reply and creates
  ''' nothing.
  ''' </summary>
  Public Async Function GetLookupItemAsync([ID] As Guid) As Task(Of ServerObjectReplyContext(Of ExamBoardGradeViewModel))

    Try

      Dim sCtx As New ServerObjectReplyContext(Of ExamBoardGradeViewModel)

      Using dp As New ExamBoardGradeProxy(Me.UseMaster, False)

        'Get LKExamBoardGradeModel from the list of LKExamBoardGrades.
        Dim LKListSyncCtx = Await dp.ExamBoardGradeLookupItemAsync([ID])

        If Not LKListSyncCtx.Success Then
          sCtx.SetError(LKListSyncCtx.ErrorContext, "")
          Return sCtx
        End If

        Dim newRecord = New ExamBoardGradeViewModel(Me,
                                                    True,
                                                    Nothing,
                                                    New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = LKListSyncCtx.Model},
                                                    False)
        Await newRecord.InitialiseDataloadAsync

        sCtx.ReplyObject = newRecord

        Await Me.SetCurrentListItemAsync(newRecord)

      End Using

      Return sCtx

    Catch ex As Exception
      Throw
    End Try

  End Function

#End Region

End Class
