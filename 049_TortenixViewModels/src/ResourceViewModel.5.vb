' Backs a resource record card: it works out which fields show, what the description label says
' and how much stock is free, and it loads the record and its linked data. Most of these depend on
' one lookup chain: the category ID held by ResourceGroup_ResourceGroupLK is matched against
' ResourceCategoryLK, and the result is cached in m_ResourceCategory_ResourceCategoryLK. The
' letter in ResourceCategoryType then drives visibility and labels. PropertyModified re-raises the
' matching _Visible and label notifications so bound views re-query them. GetItem loads lookups
' first, then fetches the model, loads linked tables, notifies every property and clears Modified.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.Core

Partial Public Class ResourceViewModel
  Inherits RecordCardBaseViewModel(Of ResourceModel)

#Region " View Model Specific Code "

  Public ReadOnly Property ResourceLocation_Archive_Visible As Boolean
    Get
      ' "ResourceLocation_Archive" has no case in UserCodeCheckVisibility below, so it falls to
      ' Case Else and returns Inherit. That makes this property True unless an override returns
      ' IsHidden.
      Select Case UserCodeCheckVisibility("ResourceLocation_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
          Return True
        ' Inherit gives True whether or not the view is read-only.
        Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Each read builds a new instance with an empty ResourceModel and an empty LKResourceViewModel
  ''' wired in, so bindings find non-null ItemModel and LKViewModel objects.
  ''' </summary>
  Public Shared ReadOnly Property ResourceViewModel_DesignMode As ResourceViewModel
    Get
      Dim vm As New ResourceViewModel
      Dim model As New ResourceModel
      vm.ItemModel = model
      Dim lkModel As New LKResourceModel
      Dim lkVm As New LKResourceViewModel
      lkVm.LKResourceModel = lkModel
      vm.LKViewModel = lkVm
      Return vm
    End Get
  End Property

  Public ReadOnly Property ResourceCategory_ResourceCategoryLK As LKResourceCategoryViewModel
    Get
      ' Returns Nothing if either the category list or the group lookup is missing, and leaves the
      ' cache untouched.
      If ResourceCategoryLK Is Nothing OrElse ResourceGroup_ResourceGroupLK Is Nothing Then
        Return Nothing
      Else
        ' The cache is kept only while its ID still equals the group's category. If the group now
        ' points at a different category, the cache is cleared and the list is scanned again. If
        ' no category matches, Nothing is cached, so the next read scans again.
        If m_ResourceCategory_ResourceCategoryLK Is Nothing OrElse m_ResourceCategory_ResourceCategoryLK.ID <> ResourceGroup_ResourceGroupLK.ResourceCategory Then
          m_ResourceCategory_ResourceCategoryLK = Nothing
          For Each category As LKResourceCategoryViewModel In ResourceCategoryLK
            If category.ID = ResourceGroup_ResourceGroupLK.ResourceCategory Then
              m_ResourceCategory_ResourceCategoryLK = category
              Exit For
            End If
          Next
        End If
        Return m_ResourceCategory_ResourceCategoryLK
      End If
    End Get
  End Property

  Public ReadOnly Property QuantityAvailable As Integer
    Get
      ' There is no clamping: Quantity 10 with QuantityOut 12 gives -2.
      Return Quantity - QuantityOut
    End Get
  End Property

  Public ReadOnly Property QuantityAvailable_Label As String
    Get
      Return Language.GetLanguageString("QuantityAvailable_Label", "Quantity Availiable")
    End Get
  End Property

  Public ReadOnly Property QuantityAvailable_Visible As Boolean
    Get
      ' With no resolvable category the figure is hidden, matching the IsHidden result for
      ' category fields in UserCodeCheckVisibility.
      If ResourceCategory_ResourceCategoryLK Is Nothing Then
        Return False
      Else
        ' Only types "I" and "E" hide it; "C", "S" and any unknown letter show it.
        Select Case ResourceCategory_ResourceCategoryLK.ResourceCategoryType
          Case "I"
            Return False
          Case "E"
            Return False
          Case "C"
            Return True
          Case "S"
            Return True
          Case Else
            Return True
        End Select
      End If
    End Get
  End Property

  Public Property HireAssignmentViewModelCollection As HireAssignmentViewModelCollection
    Get
      Return Me.m_HireAssignmentViewModelCollection
    End Get
    Set(value As HireAssignmentViewModelCollection)
      ' PropertyChanged is raised only when ChangePropertyValue reports that the stored reference
      ' actually changed.
      If ChangePropertyValue(Me.m_HireAssignmentViewModelCollection, value, "") Then
        RaisePropertyChanged("HireAssignmentViewModelCollection")
      End If
    End Set
  End Property

  Public Overrides Sub ViewModeChanged()
    ' Pushes the card's ViewMode into the assignment collection so child rows follow read-only or
    ' edit mode.
    If Me.HireAssignmentViewModelCollection IsNot Nothing Then
      HireAssignmentViewModelCollection.ViewMode = ViewMode
    End If
  End Sub

  ''' <summary>
  ''' Only "ResourceDsc" is handled. Any other name, or a missing category, returns False and leaves
  ''' FormattedValue as passed in.
  ''' </summary>
  Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
    Select Case PropertyName
      Case "ResourceDsc"
        Dim rc As LKResourceCategoryViewModel = ResourceCategory_ResourceCategoryLK
        If rc Is Nothing Then Return False
        Select Case rc.ResourceCategoryType
          Case "I"
            FormattedValue = "Instrument Serial No"
            Return True
          Case "E"
            FormattedValue = "Equipment Desc"
            Return True
          Case "C"
            FormattedValue = "Costume Desc"
            Return True
          ' Every letter other than I, E and C, including "S" and unknown ones, gets the music
          ' sheet text.
          Case Else
            FormattedValue = "Music Sheet Desc"
            Return True
        End Select
    End Select
    Return False

  End Function

  Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
    MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    Select Case PropertyName
      Case "ResourceGroup"
        ' A new group can mean a new category, and the category decides the description label
        ' and which category-based fields are visible.
        RaisePropertyChanged("ResourceDsc_Label")
        ' These names must match the category-driven cases in UserCodeCheckVisibility and
        ' QuantityAvailable_Visible; each is raised with "_Visible" appended, so a renamed field
        ' would stop refreshing.
        For Each visibleName As String In {"Variation", "Accessories", "Make", "Model", "Supplier", "SuppliersInvoiceNo", "OrderNo", "OriginalValue", "CurrentValue", "InsuranceValue", "InsuranceRef", "DateLastTested", "Quantity", "QuantityAvailable"}
          RaisePropertyChanged(visibleName & "_Visible")
        Next
      ' DisposedOfDate visibility depends on the reason code, so it must be re-queried when the
      ' reason changes.
      Case "DisposedOfReason"
        RaisePropertyChanged("DisposedOfDate_Visible")
    End Select
  End Sub

  ''' <summary>
  ''' Category fields are hidden when no category resolves. Worked table: "I" inherits
  ''' Variation/Accessories and the purchase fields but hides Quantity. "E" hides
  ''' Variation/Accessories and Quantity. "C" and "S" hide both field groups but force Quantity
  ''' visible. Unknown letters inherit everything.
  ''' </summary>
  Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
    Select Case PropertyName
      Case "Variation", "Accessories"
        Dim rc As LKResourceCategoryViewModel = ResourceCategory_ResourceCategoryLK
        If rc Is Nothing Then Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden

        Select Case rc.ResourceCategoryType
          Case "I"
            Return TortenixCoreEnums.CheckVisibilityEnum.Inherit
          Case "E"
            Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden
          Case "C"
            Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden
          Case "S"
            Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden
          Case Else
            Return TortenixCoreEnums.CheckVisibilityEnum.Inherit
        End Select
      Case "Make", "Model", "Supplier", "SuppliersInvoiceNo", "OrderNo", "OriginalValue", "CurrentValue", "InsuranceValue", "InsuranceRef", "DateLastTested"
        Dim rc As LKResourceCategoryViewModel = ResourceCategory_ResourceCategoryLK
        If rc Is Nothing Then Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden

        Select Case rc.ResourceCategoryType
          Case "I"
            Return TortenixCoreEnums.CheckVisibilityEnum.Inherit
          Case "E"
            Return TortenixCoreEnums.CheckVisibilityEnum.Inherit
          Case "C"
            Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden
          Case "S"
            Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden
          Case Else
            Return TortenixCoreEnums.CheckVisibilityEnum.Inherit
        End Select

      Case "Quantity"
        Dim rc As LKResourceCategoryViewModel = ResourceCategory_ResourceCategoryLK
        If rc Is Nothing Then Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden

        Select Case rc.ResourceCategoryType
          Case "I"
            Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden
          Case "E"
            Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden
          Case "C"
            Return TortenixCoreEnums.CheckVisibilityEnum.IsVisible
          Case "S"
            Return TortenixCoreEnums.CheckVisibilityEnum.IsVisible
          Case Else
            Return TortenixCoreEnums.CheckVisibilityEnum.Inherit
        End Select

      Case "DisposedOfReason"
        ' The disposal reason is offered only when ResourceStatus is 0, and even then it is hidden
        ' in a read-only view.
        If Me.ResourceStatus = 0 Then
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden
          Else
            Return TortenixCoreEnums.CheckVisibilityEnum.Inherit
          End If
        Else
          Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden
        End If

      Case "DisposedOfDate"
        ' Only reason "U" hides the date; any other value, including an empty one, inherits.
        If Me.DisposedOfReason = "U" Then
          Return TortenixCoreEnums.CheckVisibilityEnum.IsHidden
        Else
          Return TortenixCoreEnums.CheckVisibilityEnum.Inherit
        End If

      Case Else
        Return TortenixCoreEnums.CheckVisibilityEnum.Inherit
    End Select
  End Function

  Public Overrides Function SetDefaults() As Boolean
    Me.PurchaseDate = DateTime.Now
    ' ResourceFunction is stored as the string "1", not a number.
    Me.ResourceFunction = CStr(1)
    ' With no groups the record cannot be created: the user is told why and False is returned.
    ' PurchaseDate and ResourceFunction are already set at this point.
    If Me.AvailableResourceGroupLK.Count = 0 Then
      DisplayErrorMessage("Add New Resource", "Before adding new Resources you must first create at least one Resource Group")
      Return False
    Else
      ' The first entry of AvailableResourceGroupLK becomes the default group.
      Me.ResourceGroup = Me.AvailableResourceGroupLK(0).ID
    End If
    Return True
  End Function

  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Stores the ID and delegates to the overload below, which fetches by Me.ID.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is needed, an empty reply is returned without calling the proxy or reloading
    ' lookups.
    If Not UpdateRequired() Then
      Return New ServerReplyContext
    End If
    ' Lookups are loaded before the model so that lookup-based properties resolve when the blanket
    ' notification fires.
    Me.LookupsLoaded = Await LoadLookups()
    BeforeGetItem()
    Dim proxy As New ResourceProxy
    Dim reply As ServerModelReplyContext(Of ResourceModel) = Await proxy.GetResourceAsync(Me.ID, False)
    If reply.Success Then
      ' A successful call with no model is turned into a failed reply carrying a not-found error.
      If reply.Model Is Nothing Then
        reply.ResultInformation = ""
        reply.Success = False
        reply.ErrorContext = New ErrorContext(String.Format("Resource with ID {0} not found", Me.ID), "", "")
        Return reply.ToServerReplyContext()
      End If
      Me.ItemModel = reply.Model
      LoadLinkedTables()
      AfterGetItem()
      ' An empty property name notifies every bound property at once. Modified is reset afterwards
      ' so the freshly loaded record starts unmodified.
      RaisePropertyChanged("")
      Me.Modified = False
    End If
    ' A failed reply is passed back without touching ItemModel or linked tables.
    Return reply.ToServerReplyContext()
  End Function

#End Region

End Class ' ResourceViewModel
