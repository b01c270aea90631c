' Keeps a list of exam board grade lookup items for a picker and wraps each record in a view
' model. LoadLookupItemsAsync fills vmLK from the proxy, vmFilteredLK derives the visible list
' from it on every read, and SetSelected then picks CurrentLKModel from that derived list. Each
' item keeps a ParentCollection reference back to the collection that built it. On each item view
' model, every data property reads through to the wrapped model, and each field gets a label and
' visibility rule drawn from user settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKExamBoardGradeViewModelCollection
	Inherits LKBaseViewModelCollection

  ''' <summary>
  ''' Computed on each read, never stored. A base-class filtered list takes priority; otherwise
  ''' items whose description starts with LKFilter are kept, ignoring case. With LKFilter "gr",
  ''' "Grade A" is kept and "A Grade" is not. Archived items are dropped unless IncludeArchive is
  ''' set. The result is capped at LookupTakeNo.
  ''' </summary>
  Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKExamBoardGradeViewModel)
    Get
      If vmLK Is Nothing Then Return Nothing
      ' Where and Take are deferred, so this Try covers building the query only; the filtering
      ' itself runs when the caller enumerates the result.
      Try

        Dim filteredList As System.Collections.Generic.IEnumerable(Of LKExamBoardGradeViewModel) = GetFilteredLKList()
        If filteredList IsNot Nothing Then
          If EnsembleViewModel.IncludeArchive Then
            Return filteredList.Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return filteredList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
          End If
        Else
          If EnsembleViewModel.IncludeArchive Then
            Return vmLK.Where(Function(x) x.ExamBoardGradeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return vmLK.Where(Function(x) x.ExamBoardGradeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
          End If
        End If
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  Public Property vmLK As ObservableCollection(Of LKExamBoardGradeViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKExamBoardGradeViewModel))
      ' Moving the handler from the old collection to the new one stops a replaced collection from
      ' still calling ListChanged.
      If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("vmLK")
    End Set
  End Property
  Private m_vmLK As ObservableCollection(Of LKExamBoardGradeViewModel)

  Private Sub ListChanged(sender As Object, e As System.EventArgs)

  End Sub

  ''' <summary>
  ''' Index counts positions in the filtered, capped list, not in vmLK. -1 picks the first shown,
  ''' non-archived item, or Nothing if there is none.
  ''' </summary>
  Public Sub SetSelected(Index As Integer)
    If Index = -1 Then
      CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault
    Else
      CurrentLKModel = vmFilteredLK(Index)
    End If

  End Sub

  ''' <summary>
  ''' Searches the full vmLK rather than the filtered list, so it finds items that are currently
  ''' filtered out. LookupChanged("") tells bindings to re-read the item.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
    Dim LK As LKExamBoardGradeViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault
    LK.LookupChanged("")
  End Sub

  ''' <summary>
  ''' The returned reply is handed back whatever its outcome, so callers must check Success
  ''' themselves.
  ''' </summary>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim ExamBoardGradeProxy As New DataProxy.ExamBoardGradeProxy
    Dim RC As Models.ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await ExamBoardGradeProxy.ExamBoardGradeLookupAsync(Predicate, UseMaster)
    ' A failed call still replaces vmLK, with an empty collection, so stale items from an earlier
    ' load are not shown.
    If Not RC.Success Then
      vmLK = New ObservableCollection(Of LKExamBoardGradeViewModel)
    Else
      ' vmLK is assigned before the loop, so each Add goes through the handler hooked in the
      ' setter.
      vmLK = New ObservableCollection(Of LKExamBoardGradeViewModel)
      For Each LKModel As LKExamBoardGradeModel In RC.ModelList
        ' ParentCollection ties each item back to this collection.
        vmLK.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = LKModel, .ParentCollection = Me})
      Next
    End If
    ' vmFilteredLK has no setter, so bindings only refresh when this notification is raised. It
    ' comes after the list is fully built.
    RaisePropertyChanged("vmFilteredLK")
    ' SetSelected(-1) runs only when items exist. It may still set Nothing if every filtered item
    ' is hidden or archived.
    If vmLK.Count > 0 Then SetSelected(-1)
    Return RC
  End Function
End Class

''' <summary>
''' Wraps one LKExamBoardGradeModel. In design mode, or while no model is set, the getters return
''' fixed placeholder values.
''' </summary>
Public Class LKExamBoardGradeViewModel
	Inherits LKBaseViewModel
  Implements ILKExamBoardGradeViewModel

  Property LKExamBoardGradeModel As LKExamBoardGradeModel Implements ILKExamBoardGradeViewModel.LKExamBoardGradeModel

  Overrides ReadOnly Property ID As Guid
    Get
      If Bootstrapper.isDesignMode OrElse (LKExamBoardGradeModel Is Nothing) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKExamBoardGradeModel.ID
    End Get
  End Property

  ReadOnly Property ExamBoardGrade_Label As String
    Get
      Dim lbl As String = ""
      ' A user-defined label wins. Otherwise the language string is used, with the English text as
      ' its default.
      If Not UserGetLabelDsc("ExamBoardGrade", lbl) Then lbl = Language.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
      Return lbl
    End Get
  End Property

  ReadOnly Property ExamBoardGrade_Visible As Boolean
    Get
      ' Hidden gives False, Visible and Mandatory give True, and any other result falls through to
      ' False.
      Select Case UserCodeCheckVisibility("ExamBoardGrade")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
          Return True
      End Select
      Return False
    End Get
  End Property

  ReadOnly Property ExamBoardGradeDsc As String Implements ILKExamBoardGradeViewModel.ExamBoardGradeDsc
    Get
      If Bootstrapper.isDesignMode OrElse (LKExamBoardGradeModel Is Nothing) Then Return "(ExamBoardGradeDsc Value)"
      Return LKExamBoardGradeModel.ExamBoardGradeDsc
    End Get
  End Property

  ReadOnly Property ExamBoardGradeDsc_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ExamBoardGradeDsc", lbl) Then lbl = Language.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
      Return lbl
    End Get
  End Property

  ReadOnly Property ExamBoardGradeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGradeDsc")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
          ' Unlike the other fields, a Mandatory description is hidden when it is empty.
          If ExamBoardGradeDsc = "" Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property

  ReadOnly Property ExamBoard As Guid Implements ILKExamBoardGradeViewModel.ExamBoard
    Get
      If Bootstrapper.isDesignMode OrElse (LKExamBoardGradeModel Is Nothing) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKExamBoardGradeModel.ExamBoard
    End Get
  End Property

  ReadOnly Property ExamBoard_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ExamBoard", lbl) Then lbl = Language.GetLanguageString("ExamBoard", "Exam Board")
      Return lbl
    End Get
  End Property

  ReadOnly Property ExamBoard_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
          Return True
      End Select
      Return False
    End Get
  End Property

  Overrides ReadOnly Property Archive As Boolean
    Get
      If Bootstrapper.isDesignMode OrElse (LKExamBoardGradeModel Is Nothing) Then Return False
      Return LKExamBoardGradeModel.Archive
    End Get
  End Property

  ReadOnly Property Archive_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("Archive", lbl) Then lbl = Language.GetLanguageString("Archive", "Archive")
      Return lbl
    End Get
  End Property

  ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Mandatory
          Return True
      End Select
      Return False
    End Get
  End Property

  Overrides ReadOnly Property AbbrvDsc As String
    Get
      ' Falls back to an abbreviation of DisplayName, which may itself fall back to
      ' ExamBoardGradeDsc. A record without an explicit abbreviation or display name is therefore
      ' abbreviated from its description.
      Dim ret As String = GetAbbrv()
      If ret = "" Then ret = CoreFunctions.GetAbbreviation(DisplayName)
      Return ret
    End Get
  End Property

  Overrides ReadOnly Property DisplayName As String
    Get
      Dim ret As String = GetDisplayName()
      If ret = "" Then ret = ExamBoardGradeDsc
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Fetches one record by ID with UseMaster False. On failure the current model is kept and the
  ''' proxy's reply is returned in converted form. On success the model is replaced and a new
  ''' ServerReplyContext is returned.
  ''' </summary>
  Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim ExamBoardGradeProxy As New DataProxy.ExamBoardGradeProxy
    Dim RC As Models.ServerLKModelReplyContext(Of LKExamBoardGradeModel) = Await ExamBoardGradeProxy.ExamBoardGradeLookupItemAsync(ID, False)
    If Not RC.Success Then Return RC.ToServerReplyContext
    LKExamBoardGradeModel = RC.Model
    Return New ServerReplyContext
  End Function

End Class
