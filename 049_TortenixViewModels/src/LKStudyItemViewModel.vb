' Provides a selectable lookup list of study items. The collection loads study item models through
' StudyItemProxy and wraps each one in an LKStudyItemViewModel that points back to the collection.
' It then exposes a filtered, archive-aware and size-limited view of that list for binding.
' Loading replaces vmLK, raises change notices for both vmLK and vmFilteredLK, and then picks a
' default selection. Each item reads its values from the wrapped model, and each column also has a
' label, a visibility flag and in some cases a formatted text, any of which user-code hooks can
' override.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports System.Collections.ObjectModel
Imports Zendevio.ViewModels

Public Class LKStudyItemViewModelCollection
  Inherits LKBaseViewModelCollection

  ''' <summary>
  ''' Computed on every read and never stored, so it needs its own change notice. It uses
  ''' GetFilteredLKList when that gives a sequence. Otherwise it keeps items of vmLK whose
  ''' StudyItemDsc starts with LKFilter, ignoring case. For example, filter "ma" over "Math",
  ''' "Music" and "Marketing" keeps "Math" and "Marketing". Archived items are dropped unless
  ''' IncludeArchive is set, and at most LookupTakeNo items are returned.
  ''' </summary>
  Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKStudyItemViewModel)
    Get
      If vmLK Is Nothing Then Return Nothing
      Try
        Dim LK = CType(GetFilteredLKList, IEnumerable(Of LKStudyItemViewModel))
        If LK IsNot Nothing Then
          If EnsembleViewModel.IncludeArchive Then
            Return LK.Take(EnsembleViewModel.LookupTakeNo)
          Else
            Dim LK2 = LK.Where(Function(x) Not x.Archive)
            Return LK2.Take(EnsembleViewModel.LookupTakeNo)
          End If
        Else
          If EnsembleViewModel.IncludeArchive Then
            Dim LK2 = vmLK.Where(Function(x) x.StudyItemDsc.ToLower.StartsWith(LKFilter.ToLower))
            Return LK2.Take(EnsembleViewModel.LookupTakeNo)
          Else
            Dim LK2 = vmLK.Where(Function(x) x.StudyItemDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive)
            Return LK2.Take(EnsembleViewModel.LookupTakeNo)
          End If
        End If
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  Private m_vmLK As ObservableCollection(Of LKStudyItemViewModel)
  Public Property vmLK As ObservableCollection(Of LKStudyItemViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKStudyItemViewModel))
      If m_vmLK IsNot Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("vmLK")
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)

  End Sub

  ''' <summary>
  ''' An Index of -1 picks the first filtered item that is shown and not archived, or Nothing if
  ''' none qualifies. Any other Index counts positions in vmFilteredLK, not in vmLK, so it must
  ''' match the filtered view the user sees.
  ''' </summary>
  Public Sub SetSelected(Index As Integer)
    If Index = -1 Then
      CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
    Else
      CurrentLKModel = vmFilteredLK(Index)
    End If
  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' Precondition: an item with this ID must be in vmLK, because FirstOrDefault gives Nothing
    ' otherwise and the call then fails.
    vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
  End Sub

  ''' <summary>
  ''' Predicate is passed to the server lookup. The reply is returned unchanged so the caller can
  ''' check Success.
  ''' </summary>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim sip = New StudyItemProxy
    Dim src = Await sip.StudyItemLookupAsync(Predicate)
    If src.Success Then
      ' Each wrapper gets ParentCollection set to this collection, so items can reach the list
      ' that holds them.
      vmLK = New ObservableCollection(Of LKStudyItemViewModel)
      For Each slm In src.ModelList
        Dim lk = New LKStudyItemViewModel With {.LKStudyItemModel = slm, .ParentCollection = Me}
        vmLK.Add(lk)
      Next
    Else
      ' After a failed lookup vmLK is still set to an empty collection, so it is never Nothing
      ' once a load has finished.
      vmLK = New ObservableCollection(Of LKStudyItemViewModel)
    End If
    ' The vmLK setter only announces vmLK, so the derived filtered view is announced here.
    RaisePropertyChanged("vmFilteredLK")
    ' A default selection is made only when there are items. With an empty list CurrentLKModel
    ' keeps its earlier value.
    If vmLK.Count > 0 Then
      SetSelected(-1)
    End If
    Return src
  End Function

End Class
''' <summary>
''' Wraps one LKStudyItemModel for display in the lookup. Every column property reads the model, but
''' returns a fixed value in design mode or when no model is set, so bindings work without data.
''' </summary>
Public Class LKStudyItemViewModel
  Inherits Tortenix.Core.ViewModels.LKBaseViewModel
  Implements ILKStudyItemViewModel

  Public Property LKStudyItemModel As LKStudyItemModel Implements ILKStudyItemViewModel.LKStudyItemModel

#Region "Columns:StudyItem"
  Public Overrides ReadOnly Property ID As Guid
    Get
      If Bootstrapper.isDesignMode OrElse LKStudyItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKStudyItemModel.ID
    End Get
  End Property

  Public ReadOnly Property StudyItem_Label As String
    Get
      Dim s = ""
      ' A label set in user code wins. Otherwise the language string for the key is used, with the
      ' English text as its fallback.
      If Not UserGetLabelDsc("StudyItem", s) Then
        s = Language.GetLanguageString("StudyItem", "Study Item")
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property StudyItem_Visible As Boolean
    Get
      ' HideAlways and unknown modes hide the column. ShowAlways and ShowModeSpecific both show
      ' it.
      Select Case UserCodeCheckVisibility("StudyItem")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowModeSpecific
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StudyItemDsc As String Implements ILKStudyItemViewModel.StudyItemDsc
    Get
      If Bootstrapper.isDesignMode OrElse LKStudyItemModel Is Nothing Then Return "(StudyItemDsc Value)"
      Return LKStudyItemModel.StudyItemDsc
    End Get
  End Property

  Public ReadOnly Property StudyItemDsc_Label As String
    Get
      Dim s = ""
      If Not UserGetLabelDsc("StudyItemDsc", s) Then
        s = Language.GetLanguageString("StudyItemDsc", "Study Item")
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property StudyItemDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StudyItemDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowModeSpecific
          ' In Visual Basic, comparing Nothing with "" gives True, so a missing description also
          ' hides the column in mode-specific display.
          If StudyItemDsc = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Study As Guid Implements ILKStudyItemViewModel.Study
    Get
      If Bootstrapper.isDesignMode OrElse LKStudyItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKStudyItemModel.Study
    End Get
  End Property

  Public ReadOnly Property Study_Label As String
    Get
      Dim s = ""
      If Not UserGetLabelDsc("Study", s) Then
        s = Language.GetLanguageString("Study", "Study")
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property Study_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Study")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowModeSpecific
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Cost As Decimal Implements ILKStudyItemViewModel.Cost
    Get
      ' The design-time value is 1 rather than 0, so Cost_Visible still shows the column when Cost
      ' is checked in that mode.
      If Bootstrapper.isDesignMode OrElse LKStudyItemModel Is Nothing Then Return 1
      Return LKStudyItemModel.Cost
    End Get
  End Property
  Public ReadOnly Property Cost_Formatted As String
    Get
      Dim s = ""
      If Not UserGetFormattedValue("Cost", s) Then
        ' Uses the current culture's currency format. For example, 12.5 gives "$12.50" under
        ' en-US.
        s = $"{Cost:c}"
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property Cost_Label As String
    Get
      Dim s = ""
      If Not UserGetLabelDsc("Cost", s) Then
        s = Language.GetLanguageString("Cost", "Cost")
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property Cost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Cost")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowModeSpecific
          ' In mode-specific display, a cost of exactly zero hides the column.
          If Cost = 0 Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StudyItemType As String Implements ILKStudyItemViewModel.StudyItemType
    Get
      If Bootstrapper.isDesignMode OrElse LKStudyItemModel Is Nothing Then Return "C"
      Return LKStudyItemModel.StudyItemType
    End Get
  End Property
  Public ReadOnly Property StudyItemType_Formatted As String
    Get
      Dim s = ""
      ' When user code gives no formatted text, the code letter is mapped to its name. "C" gives
      ' "Core Subject", "E" gives "Elective", and any other code or Nothing gives an empty string.
      If Not UserGetFormattedValue("StudyItemType", s) Then
        If StudyItemType Is Nothing Then Return ""
        Select Case StudyItemType
          Case "C"
            Return "Core Subject"
          Case "E"
            Return "Elective"
          Case Else
            Return ""
        End Select
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property StudyItemType_Label As String
    Get
      Dim s = ""
      If Not UserGetLabelDsc("StudyItemType", s) Then
        s = Language.GetLanguageString("StudyItemType", "Study Item Type")
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property StudyItemType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StudyItemType")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowModeSpecific
          If StudyItemType = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LedgerCode As Guid Implements ILKStudyItemViewModel.LedgerCode
    Get
      If Bootstrapper.isDesignMode OrElse LKStudyItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKStudyItemModel.LedgerCode
    End Get
  End Property

  Public ReadOnly Property LedgerCode_Label As String
    Get
      Dim s = ""
      If Not UserGetLabelDsc("LedgerCode", s) Then
        s = Language.GetLanguageString("LedgerCode", "Ledger Code")
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowModeSpecific
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property AbbrvDsc As String
    Get
      ' A custom abbreviation is used first. If it is empty, the abbreviation is derived from
      ' DisplayName, which may in turn come from StudyItemDsc.
      Dim s = GetAbbrv()
      If s = "" Then
        s = CoreFunctions.GetAbbreviation(DisplayName)
      End If
      Return s
    End Get
  End Property
  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' A custom display name wins. If it is empty, the name falls back to the study item
      ' description.
      Dim s = GetDisplayName()
      If s = "" Then
        s = StudyItemDsc
      End If
      Return s
    End Get
  End Property
#End Region

  ''' <summary>
  ''' Fetches one study item by ID and replaces the wrapped model. On failure the model stays
  ''' unchanged and the proxy's reply is returned converted. On success a new, default reply is
  ''' returned.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim sip = New StudyItemProxy
    Dim srm = Await sip.StudyItemLookupItemAsync(ID)
    If Not srm.Success Then
      Return srm.ToServerReplyContext
    Else
      LKStudyItemModel = srm.Model
      Return New ServerReplyContext
    End If
  End Function

End Class
