' Backs a card for a single Ward record by exposing the record's fields to bindings, along with
' their labels, tooltips and visibility flags, and by resolving the linked Local Authority through
' a lookup list. GetItem loads the Local Authority lookups first and then reads the Ward through
' WardProxy into ItemModel, so the LocalAuthority_* properties can resolve against
' LocalAuthorityLK. Each field getter reads ItemModel when it is present and otherwise falls back
' to the lookup view model; setters write into ItemModel and report the change. Save sends a
' changed model through the proxy, pushes the same values to the sync store, and patches the
' console's Ward lookup collection when that is the one on display.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

''' <summary>
''' Wraps a WardModel as the ItemModel of a record card, with an optional LKWardViewModel as the
''' lighter source used when no full model is loaded.
''' </summary>
Public Class WardViewModel

  Inherits RecordCardBaseViewModel(Of WardModel)

#Region " Constructors "
  ''' <summary>
  ''' Parameterless constructor for Ward ViewModel
  ''' -------------------------------------------------------------</summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Constructor for Ward ViewModel
  ''' -------------------------------------------------------------</summary>
  ''' <param name="ParentContainerViewModel"></param>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ViewModel As ICommonViewModel = Nothing)
    MyBase.New()
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    ' When no explicit view model is passed, the record-card parent also becomes ParentViewModel,
    ' so callers with a single parent can leave out the third argument.
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
  End Sub

#End Region

#Region " Add your own Methods, Properties and Fields here which will not be overwritten by CodeSmith. "

  ''' <summary>
  ''' Getter for Ward record's lookup values
  ''' -------------------------------------------------------------</summary>
  Protected Overrides Function SetLookupValues() As Boolean
    ' No lookup values need preparing for a Ward, so this override always reports success.
    Dim Success As Boolean = True
    Return Success
  End Function

  ''' <summary>
  ''' Clears the dependency lists for Ward record
  ''' -------------------------------------------------------------</summary>
  Protected Overrides Sub ClearDependencyLists()
  End Sub

  ''' <summary>
  ''' Loads related records data for Ward record
  ''' -------------------------------------------------------------</summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub

  ''' <summary>
  ''' Sets the unique Ward ID
  ''' -------------------------------------------------------------</summary>
  ''' <param name="ID">The unique ID</param>
  Public Overrides Sub SetRecordID(ID As Guid)
    ' Goes through the Ward setter, so the change passes through ChangePropertyValue and
    ' PropertyModified like an edit; ItemModel must be assigned before this is called.
    Ward = ID
  End Sub

  ''' <summary>
  ''' Filled by LoadLookups; it stays Nothing until lookups have loaded and becomes an empty list if
  ''' the lookup call fails.
  ''' </summary>
  Public Property LocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
  ''' <summary>
  ''' Gets the Local Authority lookup list
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property AvailableLocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
    Get
      'Return the list of available lookup items
      If LocalAuthorityLK IsNot Nothing Then Return LocalAuthorityLK.Where(Function(x) x.Archive = False).ToList
      ' Before LoadLookups has run there is no list, so bindings get Nothing; once loaded, each
      ' read builds a new list with archived local authorities filtered out.
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Caches the lookup item matching LocalAuthority so the getter does not rescan LocalAuthorityLK
  ''' on every binding read.
  ''' </summary>
  Dim m_LocalAuthority_LocalAuthorityLK As LKLocalAuthorityViewModel

  Public Property LocalAuthority_LocalAuthorityLK As LKLocalAuthorityViewModel
    Get
      'Retrieve LocalAuthority lookup item for LocalAuthority
      If LocalAuthority Is Nothing Then Return Nothing
      If LocalAuthorityLK Is Nothing Then Return Nothing
      ' Rescans only when nothing is cached or the cached ID no longer equals LocalAuthority; for
      ' example, after LocalAuthority changes from A to B the loop finds B's item and caches it.
      ' Archived items are searched too, so a record still resolves an archived authority it
      ' already references.
      If m_LocalAuthority_LocalAuthorityLK Is Nothing OrElse m_LocalAuthority_LocalAuthorityLK.ID <> LocalAuthority Then
        For Each lk In LocalAuthorityLK
          If lk.ID = LocalAuthority Then
            m_LocalAuthority_LocalAuthorityLK = lk
            Exit For
          End If
        Next
      End If
      Return m_LocalAuthority_LocalAuthorityLK
    End Get
    Set(value As LKLocalAuthorityViewModel)
      m_LocalAuthority_LocalAuthorityLK = value
      ' Copies the chosen item's ID into LocalAuthority and flags the record modified only when
      ' the ID differs or nothing was set yet; assigning Nothing just replaces the cache and
      ' leaves LocalAuthority untouched.
      If m_LocalAuthority_LocalAuthorityLK IsNot Nothing AndAlso (LocalAuthority <> m_LocalAuthority_LocalAuthorityLK.ID Or LocalAuthority Is Nothing) Then
        LocalAuthority = m_LocalAuthority_LocalAuthorityLK.ID
        Modified = True
      End If
    End Set
  End Property

  ''' <summary>
  ''' returns LocalAuthority_DisplayName
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property LocalAuthority_DisplayName As String
    Get
      ' Returns placeholder text in the designer so layouts render without data; the other
      ' lookup-derived properties below do the same.
      If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
      ' Reads through LocalAuthority_LocalAuthorityLK, so this is Nothing until lookups are loaded
      ' and a LocalAuthority is set; the description and number properties follow the same path.
      Dim lkVM = LocalAuthority_LocalAuthorityLK
      If lkVM Is Nothing Then Return Nothing
      Return lkVM.DisplayName
    End Get

  End Property

  ''' <summary>
  ''' returns LocalAuthority_LocalAuthorityDsc
  ''' -------------------------------------------------------------</summary>
  <VSEditor("tblLocalAuthority", "LocalAuthorityDsc", MaxLength:=50)>
  Public ReadOnly Property LocalAuthority_LocalAuthorityDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LocalAuthorityDsc Value)"
      Dim lkVM = LocalAuthority_LocalAuthorityLK
      If lkVM Is Nothing Then Return Nothing
      Return lkVM.LocalAuthorityDsc
    End Get

  End Property

  ''' <summary>
  ''' returns LocalAuthority_LocalAuthorityDsc_Label
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property LocalAuthority_LocalAuthorityDsc_Label() As String
    Get
      Dim Result As String = ""
      ' UserGetLabelDsc returns a user-defined label through the ByRef Result, and its return
      ' value says whether one was found.
      If UserGetLabelDsc("LocalAuthority_LocalAuthorityDsc", Result) = False Then
        'Get label from found from the dictionary, otherwise default to curreent text string in defintion
        Return EnsembleViewModel.GetTextString("LocalAuthorityDsc", "Local Authority")
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' returns LocalAuthority_LocalAuthorityDsc_Visible
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property LocalAuthority_LocalAuthorityDsc_Visible() As Boolean
    Get
      'Check if there is user defined code
      Select Case UserCodeCheckVisibility("LocalAuthority_LocalAuthorityDsc")
        ' A user visibility rule, when one is defined, overrides the default rules outright.
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          'No user defined visibility, use the default rules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' VB string equality treats Nothing as equal to "", so in Display mode both a blank
            ' and a missing description hide the field; in other view modes the field shows even
            ' when empty.
            If LocalAuthority_LocalAuthorityDsc = "" Then Return False
            Return True
          End If
          Return True
      End Select
      ' Reached only for a CheckVisibilityEnum value not handled above, which hides the field.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' returns LocalAuthority_LocalAuthorityNo
  ''' -------------------------------------------------------------</summary>
  <VSEditor("tblLocalAuthority", "LocalAuthorityNo", MaxLength:=10)>
  Public ReadOnly Property LocalAuthority_LocalAuthorityNo As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LocalAuthorityNo Value)"
      Dim lkVM = LocalAuthority_LocalAuthorityLK
      If lkVM Is Nothing Then Return Nothing
      Return lkVM.LocalAuthorityNo
    End Get

  End Property

  ''' <summary>
  ''' returns LocalAuthority_LocalAuthorityNo_Label
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property LocalAuthority_LocalAuthorityNo_Label() As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("LocalAuthority_LocalAuthorityNo", Result) = False Then
        'Get label from found from the dictionary, otherwise default to curreent text string in defintion
        Return EnsembleViewModel.GetTextString("LocalAuthorityNo", "Local Authority No")
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' returns LocalAuthority_LocalAuthorityNo_Visible
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property LocalAuthority_LocalAuthorityNo_Visible() As Boolean
    Get
      'Check if there is user defined code
      Select Case UserCodeCheckVisibility("LocalAuthority_LocalAuthorityNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          'No user defined visibility, use the default rules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Same rule as the description: in Display mode an empty or missing number hides the
            ' field.
            If LocalAuthority_LocalAuthorityNo = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' returns LocalAuthority_Archive
  ''' -------------------------------------------------------------</summary>
  <VSEditor("tblLocalAuthority", "Archive")>
  Public ReadOnly Property LocalAuthority_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim lkVM = LocalAuthority_LocalAuthorityLK
      ' Defaults to False when no lookup item resolves, so an unset authority reads as not
      ' archived.
      If lkVM Is Nothing Then Return False
      Return lkVM.Archive
    End Get

  End Property

  ''' <summary>
  ''' returns LocalAuthority_Archive_Label
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property LocalAuthority_Archive_Label() As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("LocalAuthority_Archive", Result) = False Then
        'Get label from found from the dictionary, otherwise default to curreent text string in defintion
        Return EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' returns LocalAuthority_Archive_Visible
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property LocalAuthority_Archive_Visible() As Boolean
    Get
      'Check if there is user defined code
      Select Case UserCodeCheckVisibility("LocalAuthority_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          'No user defined visibility, use the default rules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' Both branches return True, so with no user rule the archive flag shows in every view
            ' mode; there is no empty-value check for a Boolean.
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public Shared ReadOnly Property WardViewModel_DesignMode As WardViewModel
    Get
      ' Builds a view model over blank WardModel and LKWardViewModel instances so designer
      ' previews can bind to every property without a server call.
      Dim vm = New WardViewModel
      Dim md = New WardModel
      vm.ItemModel = md
      Dim lkmd = New LKWardModel
      Dim lkVM = New LKWardViewModel
      lkVM.LKWardModel = lkmd
      vm.LKViewModel = lkVM
      Return vm
    End Get
  End Property

#End Region


#Region " This regio has been generated by CodeSmith - if you make changes in this region they will be lost. "

  ''' <summary>
  ''' returns Ward
  ''' -------------------------------------------------------------</summary>
  <VSEditor("tblWard", "Ward")>
  Public Property Ward As Guid
    Get
      Dim Result As Guid
      ' Source order is design mode, then the loaded ItemModel, then the lookup view model's "ID"
      ' column, so a card holding only lookup data still shows its key.
      If Bootstrapper.IsDesignMode Then
        Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Result = ItemModel.Ward
      ElseIf Me.LKWardViewModel IsNot Nothing Then
        Result = Me.LKWardViewModel.GetValue(Of Guid)("ID")
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Guid)
      ' Captures the old value before ChangePropertyValue overwrites it, so PropertyModified
      ' receives it; PropertyModified is called even when the value did not change.
      Dim OldValue As Guid = ItemModel.Ward
      If ChangePropertyValue(ItemModel.Ward, value, "Ward") Then RaisePropertyChanged("Ward")
      PropertyModified("Ward", OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' returns Ward_Label
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property Ward_Label() As String
    Get
      Dim Result As String = ""
      ' The text-string lookup takes the key and a default caption used when the dictionary has no
      ' entry.
      If UserGetLabelDsc("Ward", Result) = False Then Result = EnsembleViewModel.GetTextString("Ward", "Ward")
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' returns Ward_Visible
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property Ward_Visible() As Boolean
    Get
      'Check if there is user defined code
      Select Case UserCodeCheckVisibility("Ward")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          'No user defined visibility, use the default rules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' returns Ward_ToolTip
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property Ward_ToolTip() As String
    Get
      ' An empty user tooltip falls back to the fixed prompt text.
      Dim Result As String = UserDefinedToolTip("Ward")
      If Result = "" Then Result = "Enter Ward"
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' returns WardDsc
  ''' -------------------------------------------------------------</summary>
  <VSEditor("tblWard", "WardDsc", MaxLength:=100)>
  Public Property WardDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(WardDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.WardDsc
      ElseIf Me.LKWardViewModel IsNot Nothing Then
        Return Me.LKWardViewModel.GetValue(Of String)("WardDsc")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored, so a binding that pushes Nothing cannot clear the stored
      ' description.
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.WardDsc
        If ChangePropertyValue(ItemModel.WardDsc, value, "WardDsc") Then RaisePropertyChanged("WardDsc")
        PropertyModified("WardDsc", OldValue, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' returns WardDsc_Label
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property WardDsc_Label() As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("WardDsc", Result) = False Then Result = EnsembleViewModel.GetTextString("WardDsc", "Ward")
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' returns WardDsc_Visible
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property WardDsc_Visible() As Boolean
    Get
      'Check if there is user defined code
      Select Case UserCodeCheckVisibility("WardDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          'No user defined visibility, use the default rules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            If WardDsc = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' returns WardDsc_ToolTip
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property WardDsc_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("WardDsc")
      If Result = "" Then Result = "Enter WardDsc"
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' returns LocalAuthority
  ''' -------------------------------------------------------------</summary>
  <VSEditor("tblWard", "LocalAuthority")>
  Public Property LocalAuthority As Guid?
    Get
      Dim Result As Guid?
      If Bootstrapper.IsDesignMode Then
        Result = New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
      ElseIf ItemModel IsNot Nothing Then
        ' Copies the nullable only when it has a value, so an unset authority reads as Nothing.
        If ItemModel.LocalAuthority.HasValue Then
          Result = ItemModel.LocalAuthority
        Else
          Result = Nothing
        End If
      ElseIf Me.LKWardViewModel IsNot Nothing Then
        ' Lookup rows expose this column as a nullable Guid, matching this property's type.
        Result = Me.LKWardViewModel.GetValue(Of Guid?)("LocalAuthority")
      Else
        Result = Nothing
      End If
      Return Result
    End Get
    Set(value As Guid?)
      ' As with Ward, ItemModel must already be loaded; the previous value is passed to
      ' PropertyModified for change tracking.
      Dim OldValue As Guid? = ItemModel.LocalAuthority
      If ChangePropertyValue(ItemModel.LocalAuthority, value, "LocalAuthority") Then RaisePropertyChanged("LocalAuthority")
      PropertyModified("LocalAuthority", OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' returns LocalAuthority_Label
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property LocalAuthority_Label() As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("LocalAuthority", Result) = False Then Result = EnsembleViewModel.GetTextString("LocalAuthority", "Local Authority")
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' returns LocalAuthority_IsChecked
  ''' -------------------------------------------------------------</summary>
  Public Property LocalAuthority_IsChecked As Boolean
    Get
      ' Mirrors whether LocalAuthority holds a value, so a check box bound here toggles the
      ' optional link.
      Return LocalAuthority.HasValue
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = LocalAuthority.HasValue
      ' Unchecking clears the link; checking picks the first non-archived authority, so with
      ' authorities [A (archived), B] it selects B.
      If value = False Then
        LocalAuthority = Nothing
      Else
        ' With no selectable authority the user is told to define one first, LocalAuthority stays
        ' Nothing, and the box reads unchecked on the next get.
        If AvailableLocalAuthorityLK.Count = 0 Then
          DisplayMessage("Select " & LocalAuthority_Label, "No 'Local Authoritys' found. Please close this form and define at least one 'Local Authority' in order to select this option")
        Else
          ' Assigns through LocalAuthority_LocalAuthorityLK so that setter updates LocalAuthority
          ' and Modified.
          LocalAuthority_LocalAuthorityLK = AvailableLocalAuthorityLK(0)
          RaisePropertyChanged("LocalAuthority_LocalAuthorityLK")
        End If
      End If
      ' LocalAuthority_Visible is raised as well because its Display-mode result depends on
      ' LocalAuthority.HasValue.
      RaisePropertyChanged("LocalAuthority_IsChecked")
      RaisePropertyChanged("LocalAuthority_Visible")
      PropertyModified("LocalAuthority_IsChecked", OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' returns LocalAuthority_Visible
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property LocalAuthority_Visible() As Boolean
    Get
      'Check if there is user defined code
      Select Case UserCodeCheckVisibility("LocalAuthority")
        Case TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          'No user defined visibility, use the default rules
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            ' In Display mode an unset authority hides the field.
            If LocalAuthority.HasValue = False Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' returns LocalAuthority_ToolTip
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property LocalAuthority_ToolTip() As String
    Get
      Dim Result As String = UserDefinedToolTip("LocalAuthority")
      If Result = "" Then Result = "Enter LocalAuthority"
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' returns the abbreviation of the record
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "AB"
      Else
        ' A user-supplied abbreviation wins; otherwise the lookup's abbreviation is used, or one
        ' derived from DisplayName when no lookup view model exists.
        Dim Result As String = GetAbbrv()
        If Result = "" Then
          If LKViewModel Is Nothing Then
            Result = CoreFunctions.GetAbbreviation(DisplayName)
          Else
            Result = LKViewModel.AbbrvDsc
          End If
        End If
        Return Result
      End If
    End Get
  End Property

  ''' <summary>
  ''' returns the display name of the record
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property DisplayName As String
    Get
      ' Fallback order is the user display name, then the lookup's DisplayName, then WardDsc; a
      ' newly added record with no description shows "Adding New Record".
      Dim Result As String = GetDisplayName()
      If Result = "" Then
        If LKViewModel Is Nothing Then
          Result = CoreFunctions.IIf(Of String)(WardDsc Is Nothing, "", WardDsc)
          If Result = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then Result = "Adding New Record"
        Else
          Result = LKViewModel.DisplayName
        End If
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' returns the width of the form
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      ' A positive user width overrides the default; 0 or less gives 800, while a user width of
      ' 1024 returns 1024.
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property

  ''' <summary>
  ''' returns the height of the form
  ''' -------------------------------------------------------------</summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule as FormWidth, with a default height of 320.
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 320
      End If
    End Get
  End Property

  Private Property vmLK As ObservableCollection(Of ILKWardViewModel)

  ''' <summary>
  ''' Returns the viewmodel for record's lookup model
  ''' -------------------------------------------------------------</summary>
  ''' <remarks> Return record's lookup ViewModel</remarks>
  Public ReadOnly Property LKWardViewModel() As LKWardViewModel
    Get
      ' CType passes Nothing through, so this is Nothing until LKViewModel is assigned; a lookup
      ' view model of another type raises InvalidCastException.
      Return CType(LKViewModel, LKWardViewModel)
    End Get
  End Property
#End Region

#Region "Server side methods"

  ''' <summary>
  ''' reads a Ward from the database and populate with result
  ''' -------------------------------------------------------------</summary>
  ''' <param name="ID">ID as Guid of the Ward to read</param>'
  ''' <returns></returns>
  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Sets ID first because the parameterless overload reads Me.ID when it calls the proxy.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' reads a Ward from the database and populate with result
  ''' -------------------------------------------------------------</summary>
  ''' <returns></returns>
  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When UpdateRequired reports nothing to reload, this returns an empty reply without calling
    ' the server.
    If UpdateRequired() = False Then Return New ServerReplyContext

    ' Lookups load before the record so LocalAuthority_LocalAuthorityLK can resolve as soon as
    ' ItemModel is assigned.
    LookupsLoaded = Await LoadLookups()

    BeforeGetItem()

    Dim proxy As New WardProxy

    Dim result = Await proxy.GetWardAsync(ID, False)

    If result.Success Then
      ' A successful call with no model means the ID does not exist; it is turned into a failure
      ' with a not-found error so callers only need to check Success.
      If result.Model Is Nothing Then
        result.ResultInformation = ""
        result.Success = False
        result.ErrorContext = New ErrorContext(String.Format("Ward with ID {0} not found", ID), "", "")
        Return result.ToServerReplyContext
      End If
      'Load Ward fields
      ItemModel = result.Model
      ' ItemModel is replaced before LoadLinkedTables and AfterGetItem run so both work on the
      ' loaded record; Modified is reset last so the load itself does not count as an edit.
      LoadLinkedTables()
      AfterGetItem()
      RaisePropertyChanged("")
      Modified = False
    End If

    Return result.ToServerReplyContext

  End Function

  ''' <summary>
  ''' Reads a Ward from the database
  ''' -------------------------------------------------------------</summary>
  ''' <returns>Returns a list of LKWard items</returns>
  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    ' When a lookup view model is already in place, nothing is fetched and an empty reply is
    ' returned.
    If LKViewModel IsNot Nothing Then Return New ServerReplyContext

    Using proxy As New WardProxy
      'Call proxy to get data
      Dim result = Await proxy.WardLookupItemAsync(ID, False)
      If result.Success Then
        LKViewModel = New LKWardViewModel With {.LKWardModel = result.Model}
        ' Lookups load only after a successful fetch, and the Boolean result of LoadLookups is not
        ' used here.
        Await LoadLookups()
      End If
      Return result
    End Using

  End Function

  ''' <summary>
  ''' Saves the Ward item to the server
  ''' -------------------------------------------------------------</summary>
  ''' <returns>Server response as row access denied, created</returns>
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' OKToSave gates the whole save; a failed check returns before the progress display starts.
    Dim Result = OKToSave()
    If Result.Success = False Then Return Result
    StartScreenUpdate("Updating " & DisplayName, 0)
    Result = Await BeforeUpdateUserCode()
    If Result.Success Then
      Dim Proxy As New WardProxy
      ' Nothing is sent unless the model is added, modified or deleted; otherwise Result stays as
      ' the reply from BeforeUpdateUserCode.
      If ItemModel.IsAddedOrModifiedOrDeleted Then
        ' UpdateStages and UpdateProgress feed the progress display opened by StartScreenUpdate.
        UpdateStages += 1
        Result = Await Proxy.UpdateWardAsync(ItemModel, False)
        UpdateProgress += 1
        If Result.Success Then
          'Update any Synch tables associated with the lookup table
          Dim VM As LKWardViewModelCollection = Nothing
          ' The console's current collection is patched locally only when it is a Ward lookup
          ' collection; otherwise VM stays Nothing and only the sync store is updated.
          If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKWardViewModelCollection Then VM = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKWardViewModelCollection)
          Result = Await AfterUpdateUserCode()
          If Result.Success Then
            ' Runs only when the after-update hook succeeds; UpdateLKData is awaited before
            ' AcceptAllChanges because it branches on the model's WasAddedOrModified, WasAdded and
            ' WasDeleted flags.
            Modified = False
            'Update local data with data from Synchronisation
            Await UpdateLKData(Proxy, VM)
            'Update Lookup Collection with Synchronisation data
            If VM IsNot Nothing Then VM.RefreshLookupList()
            RaisePropertyChanged("LKViewModel")
            ItemModel.AcceptAllChanges()
          End If
        End If
      End If
    End If

    ' Reached whether or not the update succeeded, so the progress display opened above is closed
    ' on every non-throwing path past OKToSave.
    EndScreenUpdate()

    Return Result

  End Function

  ''' <summary>
  ''' Updates the Lookup tables in a Synchronised environment
  ''' -------------------------------------------------------------</summary>
  Public Async Function UpdateLKData(WardProxy As WardProxy, LKWardViewModelCollection As LKWardViewModelCollection) As Task
#If SILVERLIGHT = False Then
    ' Compiled only when SILVERLIGHT is False. An added or modified record is copied field by
    ' field into a syncWardModel and sent to the sync store before any local list is touched.
    If ItemModel.WasAddedOrModified Then
      Dim SyncModel = New syncWardModel
      SyncModel.Ward = Ward
      SyncModel.WardDsc = WardDsc
      SyncModel.LocalAuthority = LocalAuthority
      SyncModel.Archive = Archive
      Await WardProxy.UpdateWardToSyncAsync(True, SyncModel, False)
      If LKWardViewModelCollection IsNot Nothing Then
        ' Re-reads the saved row as a lookup model so the local list shows the server's values
        ' rather than the card's copy.
        Dim vmResult = Await WardProxy.WardLookupItemAsync(Ward, False)
        If vmResult.Success AndAlso vmResult.Model IsNot Nothing Then
          Dim lkModel = vmResult.Model
          ' A new record is appended to the collection's list, while an existing one has its
          ' lookup model swapped in place, matched by Ward ID.
          If ItemModel.WasAdded Then
            If LKWardViewModelCollection.vmLK IsNot Nothing Then LKWardViewModelCollection.vmLK.Add(New LKWardViewModel With {.LKWardModel = lkModel})
          Else
            'Update the local lookup with the changed item
            Dim vmUpdated = LKWardViewModelCollection.vmLK.Where(Function(lk) lk.ID = Ward).FirstOrDefault
            If vmUpdated IsNot Nothing Then vmUpdated.LKWardModel = lkModel
          End If
        End If
      End If
    ElseIf ItemModel.WasDeleted Then
      'Update the local lookup by removing the item
      Dim vmRemoved As LKWardViewModel = Nothing
      ' For a deleted record, the matching lookup item is removed from the local list before the
      ' delete is sent to the sync store.
      If LKWardViewModelCollection IsNot Nothing Then
        vmRemoved = LKWardViewModelCollection.vmLK.Where(Function(lk) lk.ID = Ward).FirstOrDefault
        Dim vm = vmRemoved.LKWardModel
        LKWardViewModelCollection.vmLK.Remove(vmRemoved)
      End If
      'Delete the record from the cloud
      Await WardProxy.DeleteWardToSyncAsync(True, Ward, False)
    End If
#End If
  End Function

  ''' <summary>
  ''' Updates the Lookup tables in a Synchronised environment
  ''' -------------------------------------------------------------</summary>
  Public Async Function UpdateLKData(WardProxy As WardProxy) As Task
#If SILVERLIGHT = False Then
    ' Does the same sync-store update as the other overload without touching any local lookup
    ' list.
    If ItemModel.WasAddedOrModified Then
      Dim SyncModel = New syncWardModel
      SyncModel.Ward = Ward
      SyncModel.WardDsc = WardDsc
      SyncModel.LocalAuthority = LocalAuthority
      SyncModel.Archive = Archive
      Await WardProxy.UpdateWardToSyncAsync(True, SyncModel, False)
    ElseIf ItemModel.WasDeleted Then
      Await WardProxy.DeleteWardToSyncAsync(True, Ward, False)
    End If
#End If
  End Function

  ''' <summary>
  ''' Loads related records data for Ward record
  ''' -------------------------------------------------------------</summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' The flag is set before the first await, so a second call made while the fetch is running
    ' returns True at once.
    If LookupsLoaded = True Then Return True
    LookupsLoaded = True

    Dim Proxy As New LocalAuthorityProxy
    Dim result = Await Proxy.LocalAuthorityLookupAsync("", False).ConfigureAwait(False)
    Dim lk As New List(Of LKLocalAuthorityViewModel)
    If result.Success Then
      For Each item In result.ModelList
        lk.Add(New LKLocalAuthorityViewModel With {.LKLocalAuthorityModel = item})
      Next
      LocalAuthorityLK = lk
    Else
      ' On failure an empty list is stored, so AvailableLocalAuthorityLK yields an empty list
      ' rather than Nothing; the method still returns True.
      LocalAuthorityLK = New List(Of LKLocalAuthorityViewModel)
    End If
    ' Notifies bindings of the lookup-dependent properties now that LocalAuthorityLK is filled.
    RaisePropertyChanged("AvailableLocalAuthorityLK")
    RaisePropertyChanged("LocalAuthority_DisplayName")
    RaisePropertyChanged("LocalAuthority_DisplayName")
    Return True
  End Function

#End Region

End Class
