' Loads user-right lookup rows through a UserRightProxy, wraps each model in an
' LKUserRightViewModel whose ParentCollection points back here, and exposes a filtered, capped
' view for binding. vmFilteredLK prefers the base class's GetFilteredLKList result and otherwise
' matches vmLK by UserGroupDsc prefix. Both paths drop archived rows unless IncludeArchive is set,
' and both cap the count at LookupTakeNo. Loading replaces vmLK, signals the filtered view, then
' selects the first shown, non-archived item. Each item exposes model fields with design-mode
' placeholders, plus label and visibility properties resolved from user settings.
Option Strict On
Option Explicit On

Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Public Class LKUserRightViewModelCollection
  Inherits LKBaseViewModelCollection

#Region " Collection Members "
  Private m_vmLK As ObservableCollection(Of LKUserRightViewModel)
  ''' <summary>
  ''' Returns Nothing when vmLK is unset or when anything inside throws, so bindings and SetSelected
  ''' must allow for Nothing. The base-filter path returns a lazy query that is re-run on every
  ''' enumeration, while the fallback path materialises a list with ToList.
  ''' </summary>
  Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKUserRightViewModel)
    Get
      If vmLK Is Nothing Then
        Return Nothing
      End If

      Try
        ' If the base list holds a different element type, the cast fails and the Catch turns that
        ' into Nothing.
        Dim FilteredItems As IEnumerable(Of LKUserRightViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKUserRightViewModel))

        If FilteredItems IsNot Nothing Then
          If EnsembleViewModel.IncludeArchive Then
            Return FilteredItems.Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return FilteredItems.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
          End If
        Else

          If EnsembleViewModel.IncludeArchive Then
            ' The prefix match is case-insensitive because both sides are lowered. For example,
            ' filter "adm" matches "Admins" and "ADMIN team" but not "Sysadm". A Nothing
            ' description or filter throws on ToLower, and the Catch turns that into Nothing. Take
            ' runs after Where, so 200 matches with LookupTakeNo 50 yield the first 50.
            Return vmLK.Where(Function(x) x.UserGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
          Else
            Return vmLK.Where(Function(x) x.UserGroupDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo).ToList()      'Take limits the records shown
          End If
        End If

      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  ''' <summary>
  ''' The setter moves the CollectionChanged subscription from the old collection to the new one, so
  ''' a replaced collection stops calling ListChanged. Only "vmLK" is raised here, so callers that
  ''' change the list must raise "vmFilteredLK" themselves, as LoadLookupItemsAsync does.
  ''' </summary>
  Public Property vmLK() As ObservableCollection(Of LKUserRightViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKUserRightViewModel))
      If m_vmLK IsNot Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = value
      If m_vmLK IsNot Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged("vmLK")
    End Set
  End Property

  Private Sub ListChanged(ByVal sender As Object, e As EventArgs)
  End Sub

#End Region

#Region " Load Lookup Items "
  ''' <summary>
  ''' Predicate is passed unchanged to the lookup; UseMaster picks the rights proxy's database.
  ''' </summary>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim proxy As New UserRightProxy(UseMaster)
    Dim ReplyContext = Await proxy.UserRightLookupAsync(Predicate)

    ' On failure an empty collection still replaces the old one, so earlier items are cleared and
    ' vmLK is not Nothing afterwards. The failed reply is still returned so the caller can inspect
    ' it.
    If Not ReplyContext.Success Then
      vmLK = New ObservableCollection(Of LKUserRightViewModel)
    Else
      vmLK = New ObservableCollection(Of LKUserRightViewModel)
      For Each Item As LKUserRightModel In ReplyContext.ModelList
        ' ParentCollection gives each item a reference back to the collection that owns it.
        vmLK.Add(New LKUserRightViewModel With {.LKUserRightModel = Item, .ParentCollection = Me})
      Next
    End If

    ' This is raised after vmLK is assigned so that bindings re-read the filter against the new
    ' items.
    RaisePropertyChanged("vmFilteredLK")
    ' The call is skipped for an empty result, so CurrentLKModel keeps its previous value when
    ' nothing was loaded.
    If vmLK.Count > 0 Then SetSelected(-1)

    Return ReplyContext
  End Function
#End Region

#Region " Set Selected "
  ''' <summary>
  ''' An index of -1 selects the first filtered item that is shown and not archived. Any other index
  ''' is a position in the filtered view, and ElementAtOrDefault yields Nothing when it is out of
  ''' range; for example, index 5 with 3 filtered items selects Nothing.
  ''' </summary>
  Public Overloads Sub SetSelected(Index As Integer)
    If Index = -1 Then
      CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
    Else
      CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
    End If
  End Sub
#End Region

#Region " Refresh Modified Item "

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' The null-conditional operators make this a no-op when vmLK is Nothing or no item has the ID.
    ' Only the first matching item is refreshed.
    vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
  End Sub
#End Region
End Class

''' <summary>
''' Wraps one LKUserRightModel for display. Each field has a value property, a label property and a
''' visibility property keyed by the field's name.
''' </summary>
Public Class LKUserRightViewModel
  Inherits LKBaseViewModel
  Implements ILKUserRightViewModel

#Region " Class Constants "
#End Region

#Region " Class Members "
  Public Property LKUserRightModel As LKUserRightModel Implements ILKUserRightViewModel.LKUserRightModel

#End Region

#Region " Constructor "
#End Region

#Region " Base Class properties  "
  ''' <summary>
  ''' The placeholder also covers a missing model at runtime, not only the designer, so callers
  ''' cannot tell "no model" from a real value by ID alone.
  ''' </summary>
  Public Overrides ReadOnly Property ID() As Guid
    Get
      If Bootstrapper.isDesignMode OrElse LKUserRightModel Is Nothing Then  'Design mode or no data context (in xaml designer) return dummy value
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKUserRightModel.ID
      End If
    End Get
  End Property

  ''' <summary>
  ''' UserGetLabelDsc fills Dsc by reference with a user-defined label. When it returns False, the
  ''' language lookup supplies the text with an English default. The other _Label properties follow
  ''' the same pattern.
  ''' </summary>
  Public ReadOnly Property UserRight_Label() As String
    Get
      Dim Dsc As String = ""

      If UserGetLabelDsc("UserRight", Dsc) = False Then
        Dsc = Language.GetLanguageString("UserRight", "User Right")
      End If

      Return Dsc
    End Get
  End Property

  ''' <summary>
  ''' None hides the field, and All and Context both show it. Any other enum value hides it. For
  ''' UserRight, Context does not depend on the value.
  ''' </summary>
  Public ReadOnly Property UserRight_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("UserRight")
        Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Context : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property UserGroupDsc As String Implements ILKUserRightViewModel.UserGroupDsc
    Get
      If Bootstrapper.isDesignMode OrElse LKUserRightModel Is Nothing Then  'Design mode or no data context (in xaml designer) return dummy value
        Return "(UserGroupDsc Value)"
      Else
        Return LKUserRightModel.UserGroupDsc
      End If
    End Get
  End Property

  Public ReadOnly Property UserGroupDsc_Label() As String
    Get
      Dim Dsc As String = ""

      If UserGetLabelDsc("UserGroupDsc", Dsc) = False Then
        Dsc = Language.GetLanguageString("UserGroupDsc", "User Group")
      End If

      Return Dsc
    End Get
  End Property

  Public ReadOnly Property UserGroupDsc_Visible() As Boolean
    Get
      ' Under Context this field shows only when UserGroupDsc is non-empty. In design mode the
      ' placeholder text is non-empty, so the field is visible.
      Select Case UserCodeCheckVisibility("UserGroupDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Context
          If UserGroupDsc = "" Then
            Return False
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property UserID As Guid Implements ILKUserRightViewModel.UserID
    Get
      If Bootstrapper.isDesignMode OrElse LKUserRightModel Is Nothing Then  'Design mode or no data context (in xaml designer) return dummy value
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKUserRightModel.UserID
      End If
    End Get
  End Property

  Public ReadOnly Property UserID_Label() As String
    Get
      Dim Dsc As String = ""

      If UserGetLabelDsc("UserID", Dsc) = False Then
        Dsc = Language.GetLanguageString("UserID", "User ID")
      End If

      Return Dsc
    End Get
  End Property

  Public ReadOnly Property UserID_Visible() As Boolean
    Get
      ' Here Context shows the field unconditionally, because a Guid has no empty-string test.
      Select Case UserCodeCheckVisibility("UserID")
        Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Context : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property UserGroup As Guid Implements ILKUserRightViewModel.UserGroup
    Get
      If Bootstrapper.isDesignMode OrElse LKUserRightModel Is Nothing Then  'Design mode or no data context (in xaml designer) return dummy value
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKUserRightModel.UserGroup
      End If
    End Get
  End Property

  Public ReadOnly Property UserGroup_Label() As String
    Get
      Dim Dsc As String = ""

      If UserGetLabelDsc("UserGroup", Dsc) = False Then
        Dsc = Language.GetLanguageString("UserGroup", "User Group")
      End If

      Return Dsc
    End Get
  End Property

  Public ReadOnly Property UserGroup_Visible() As Boolean
    Get
      ' Follows the same rule as UserID_Visible: Context always shows the field.
      Select Case UserCodeCheckVisibility("UserGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Context : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FirstName As String Implements ILKUserRightViewModel.FirstName
    Get
      If Bootstrapper.isDesignMode OrElse LKUserRightModel Is Nothing Then  'Design mode or no data context (in xaml designer) return dummy value
        Return "(FirstName Value)"
      Else
        Return LKUserRightModel.FirstName
      End If
    End Get
  End Property

  Public ReadOnly Property FirstName_Label() As String
    Get
      Dim Dsc As String = ""

      If UserGetLabelDsc("FirstName", Dsc) = False Then
        Dsc = Language.GetLanguageString("FirstName", "First Name")
      End If

      Return Dsc
    End Get
  End Property

  Public ReadOnly Property FirstName_Visible() As Boolean
    Get
      ' Under Context this field is hidden when FirstName is empty.
      Select Case UserCodeCheckVisibility("FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Context
          If FirstName = "" Then
            Return False
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LastName As String Implements ILKUserRightViewModel.LastName
    Get
      If Bootstrapper.isDesignMode OrElse LKUserRightModel Is Nothing Then  'Design mode or no data context (in xaml designer) return dummy value
        Return "(LastName Value)"
      Else
        Return LKUserRightModel.LastName
      End If
    End Get
  End Property

  Public ReadOnly Property LastName_Label() As String
    Get
      Dim Dsc As String = ""

      If UserGetLabelDsc("LastName", Dsc) = False Then
        Dsc = Language.GetLanguageString("LastName", "Last Name")
      End If

      Return Dsc
    End Get
  End Property

  Public ReadOnly Property LastName_Visible() As Boolean
    Get
      ' Under Context this field is hidden when LastName is empty.
      Select Case UserCodeCheckVisibility("LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Context
          If LastName = "" Then
            Return False
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property AbbrvDsc() As String
    Get
      ' An empty stored abbreviation falls back to one derived from DisplayName. That in turn may
      ' come from UserGroupDsc, so an item with neither value set is abbreviated from its group
      ' description.
      Dim strAbbrvDsc As String = GetAbbrv()
      If strAbbrvDsc = "" Then
        strAbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
      End If
      Return strAbbrvDsc
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' An empty display name falls back to the group description, so an item with a model always
      ' has display text from its data.
      Dim strDisplayName As String = GetDisplayName()
      If strDisplayName = "" Then
        strDisplayName = UserGroupDsc
      End If
      Return strDisplayName
    End Get
  End Property

  ''' <summary>
  ''' The proxy is built without an argument, unlike LoadLookupItemsAsync, which passes UseMaster.
  ''' On failure the model is left unchanged and the converted reply is returned. On success the
  ''' model is replaced and a fresh ServerReplyContext is returned instead of the proxy's reply.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim proxy As New UserRightProxy
    Dim ReplyContext = Await proxy.UserRightLookupItemAsync(ID)

    If Not ReplyContext.Success Then Return ReplyContext.ToServerReplyContext
    LKUserRightModel = ReplyContext.Model

    Return New ServerReplyContext
  End Function

#End Region

End Class
