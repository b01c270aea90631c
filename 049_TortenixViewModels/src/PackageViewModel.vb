' Exposes one package record for data binding. Each package field reads from the loaded
' PackageModel, falls back to the lookup view model when no model is loaded, and writes edits back
' into the model while flagging the model, this item and, if attached, its parent collection as
' modified. Each package field also has label, visibility and tooltip properties that first
' consult user overrides from the base class and otherwise use fixed defaults. The item links to a
' PackageViewModelCollection, which it joins on construction when attached and from which it takes
' its parent record card, container and shared academic-year list. Debtor details come from a
' cached debtor lookup, whose load is started on a background task when it is read while missing
' or out of step with Debtor.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Models

Partial Public Class PackageViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

  Private m_ParentCollection As PackageViewModelCollection
  Public Property ParentCollection As PackageViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(value As PackageViewModelCollection)
      ' The base helper is given an empty property name and the notification is raised by hand, so
      ' the base ParentListCollection is only reassigned when the collection really changes,
      ' keeping the two references in step.
      If ChangePropertyValue(m_ParentCollection, value, "") Then
        RaisePropertyChanged("ParentCollection")
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property
#Region "Model Code"
  ''' <summary>
  ''' Typed view over the base ItemModelBase, so this property and the base class always refer to
  ''' the same model object.
  ''' </summary>
  Public Property ItemModel As PackageModel
    Get
      Return ItemModelBase
    End Get
    Set(value As PackageModel)
      ItemModelBase = value
    End Set
  End Property

#End Region
#Region "ItemModel 'Proxy' Properties"
  '<EndYear>
  <VSEditor("tblPackage", "Package")>
  Public Property Package As Guid
    Get
      ' Design mode returns a fixed Guid so the designer can render without a model or lookup.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Read order is the editable model first, then the lookup row, then Nothing; the lookup
      ' stores this key under "ID" rather than "Package".
      If ItemModel IsNot Nothing Then
        Return ItemModel.Package
      ElseIf LKPackageViewModel IsNot Nothing Then
        Return LKPackageViewModel.GetValue(Of Guid)("ID")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' The old value is read before the change so PropertyModified receives the value as it was
      ' before the edit.
      Dim oldValue As Guid = ItemModel.Package
      If ChangePropertyValue(ItemModel.Package, value, "Package") Then RaisePropertyChanged("Package")
      ' These flags are set even when ChangePropertyValue reports no change; only the notification
      ' depends on it. A detached item marks only itself, not the collection.
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Package", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property Package_Label As String
    Get
      Dim sDsc As String = ""
      ' UserGetLabelDsc fills sDsc and returns True when a user label exists; otherwise the
      ' localised text for the key is used, with "Package" as its default.
      If Not UserGetLabelDsc("Package", sDsc) Then sDsc = EnsembleViewModel.GetTextString("Package", "Package")
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property Package_Visible As Boolean
    Get
      ' A user visibility rule wins; with no rule defined the field is shown in record view and in
      ' every other view mode, and any unexpected enum value hides it.
      Select Case UserCodeCheckVisibility("Package")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW_RECORD Then
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Package_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("Package")
      ' An empty user tooltip falls back to a fixed prompt, so bound controls always get some
      ' text.
      If sToolTip = "" Then sToolTip = "Enter Package"
      Return sToolTip
    End Get
  End Property
  '<Len=100>
  <VSEditor("tblPackage", "PackageDsc", MaxLength:=100)>
  Public Property PackageDsc As String
    Get
      ' Same read order as Package: model, then lookup row, then Nothing.
      If Bootstrapper.isDesignMode Then Return "(PackageDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.PackageDsc
      ElseIf LKPackageViewModel IsNot Nothing Then
        Return LKPackageViewModel.GetValue(Of String)("PackageDsc")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored entirely, so no modified flags are raised for it and the
      ' stored description stays as it was.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.PackageDsc
        If ChangePropertyValue(ItemModel.PackageDsc, value, "PackageDsc") Then RaisePropertyChanged("PackageDsc")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("PackageDsc", oldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PackageDsc_Label As String
    Get
      Dim sDsc As String = ""
      If Not UserGetLabelDsc("PackageDsc", sDsc) Then sDsc = EnsembleViewModel.GetTextString("PackageDsc", "Package")
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property PackageDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PackageDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          ' In record view an empty description is hidden; in VB comparing Nothing with "" is
          ' True, so a missing description is hidden as well.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW_RECORD Then
            'Hide un-used texts
            If PackageDsc = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property PackageDsc_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("PackageDsc")
      If sToolTip = "" Then sToolTip = "Enter PackageDsc"
      Return sToolTip
    End Get
  End Property
  '<EndYear>
  <VSEditor("tblPackage", "Debtor")>
  Public Property Debtor As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return ItemModel.Debtor
      ElseIf LKPackageViewModel IsNot Nothing Then
        ' Unlike Package, the lookup stores Debtor under its own name.
        Return LKPackageViewModel.GetValue(Of Guid)("Debtor")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' Changing Debtor here does not clear the cached debtor lookup; Debtor_DebtorLK notices the
      ' ID mismatch on its next read and starts a reload.
      Dim oldValue As Guid = ItemModel.Debtor
      If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then RaisePropertyChanged("Debtor")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Debtor", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property Debtor_Label As String
    Get
      Dim sDsc As String = ""
      If Not UserGetLabelDsc("Debtor", sDsc) Then sDsc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW_RECORD Then
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Debtor_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("Debtor")
      If sToolTip = "" Then sToolTip = "Enter Debtor"
      Return sToolTip
    End Get
  End Property
  '<StartYear>
  <VSEditor("tblPackage", "PupilID")>
  Public Property PupilID As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return ItemModel.PupilID
      ElseIf LKPackageViewModel IsNot Nothing Then
        Return LKPackageViewModel.GetValue(Of Guid)("PupilID")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      Dim oldValue As Guid = ItemModel.PupilID
      ' Same update order as the other key fields: capture old value, store and notify, then flag
      ' the model, collection and item.
      If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then RaisePropertyChanged("PupilID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PupilID", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property PupilID_Label As String
    Get
      Dim sDsc As String = ""
      If Not UserGetLabelDsc("PupilID", sDsc) Then sDsc = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW_RECORD Then
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property PupilID_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("PupilID")
      If sToolTip = "" Then sToolTip = "Enter PupilID"
      Return sToolTip
    End Get
  End Property
  '<EndYear>
  <VSEditor("tblPackage", "AcademicYear")>
  Public Property AcademicYear As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return ItemModel.AcademicYear
      ElseIf LKPackageViewModel IsNot Nothing Then
        Return LKPackageViewModel.GetValue(Of Guid)("AcademicYear")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      Dim oldValue As Guid = ItemModel.AcademicYear
      ' Setting AcademicYear does not touch AcademicYearLK; the list only supplies the choices.
      If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then RaisePropertyChanged("AcademicYear")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("AcademicYear", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property AcademicYear_Label As String
    Get
      Dim sDsc As String = ""
      If Not UserGetLabelDsc("AcademicYear", sDsc) Then sDsc = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property AcademicYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW_RECORD Then
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property AcademicYear_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("AcademicYear")
      If sToolTip = "" Then sToolTip = "Enter AcademicYear"
      Return sToolTip
    End Get
  End Property
  '<Length=16>
  '<Null>
  <VSEditor("tblPackage", "InvoiceTransID")>
  Public Property InvoiceTransID As Guid?
    Get
      ' Design mode returns a filled value so the field and its tick box render as set in the
      ' designer.
      If Bootstrapper.isDesignMode Then Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
      If ItemModel IsNot Nothing Then
        ' A model without a value returns Nothing explicitly, so the result is an empty nullable
        ' rather than a default Guid.
        If ItemModel.InvoiceTransID.HasValue Then
          Return ItemModel.InvoiceTransID
        Else
          Return Nothing
        End If
      ElseIf LKPackageViewModel IsNot Nothing Then
        Return LKPackageViewModel.GetValue(Of Guid?)("InvoiceTransID")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Assigning Nothing clears the link and still flags the record as modified.
      Dim oldValue As Guid? = ItemModel.InvoiceTransID
      If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then RaisePropertyChanged("InvoiceTransID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("InvoiceTransID", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property InvoiceTransID_Label As String
    Get
      Dim sDsc As String = ""
      If Not UserGetLabelDsc("InvoiceTransID", sDsc) Then sDsc = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
      Return sDsc
    End Get
  End Property
  ''' <summary>
  ''' The tick state is derived from InvoiceTransID, so it has no backing field of its own.
  ''' </summary>
  Public Property InvoiceTransID_IsChecked As Boolean
    Get
      Return InvoiceTransID.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = InvoiceTransID.HasValue
      Dim nullValue As Guid?
      ' Only unticking writes anything: it clears InvoiceTransID through its setter, which flags
      ' the record modified. Ticking leaves the value alone, so IsChecked keeps reading False
      ' until a value is assigned elsewhere.
      If value = False Then
        nullValue = Nothing
        InvoiceTransID = nullValue
      Else
        'Don't set value as could be saving changes after refresh operation on record card
        'In which case, setting a value will alter the value in the MDFItem causing the refresh operation to fail
      End If
      RaisePropertyChanged("InvoiceTransID_IsChecked")
      ' Visibility is raised too, because in record view it depends on whether InvoiceTransID has
      ' a value.
      RaisePropertyChanged("InvoiceTransID_Visible")
      PropertyModified("InvoiceTransID_IsChecked", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property InvoiceTransID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW_RECORD Then
            'Hide un-used texts
            If InvoiceTransID.HasValue = False Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("InvoiceTransID")
      If sToolTip = "" Then sToolTip = "Enter InvoiceTransID"
      Return sToolTip
    End Get
  End Property
#End Region
  Public ReadOnly Property FormWidth As Integer
    Get
      ' A positive user width wins; zero or a negative value falls back to 800. For example, a
      ' user width of 0 gives 800 and a user width of 1024 gives 1024.
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property
  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule as FormWidth, with a default height of 380.
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 380
      End If
    End Get
  End Property

  Private Property vmLK As ObjectModel.ObservableCollection(Of ILKPackageViewModel) 'Backing Property
#Region "Lookup"
  Public ReadOnly Property LKPackageViewModel As LKPackageViewModel 'LookupTable
    Get
      ' Exposes the lookup object that InitLookupViewModel places in the base LKViewModel; the
      ' package field getters read from it when ItemModel is Nothing.
      Return LKViewModel
    End Get
  End Property
#End Region
  Public ReadOnly Property ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel
    Get
      ' Both parent view models are reached through the collection, so a detached item with no
      ' collection has neither.
      If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property
  Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

  '==================================================================
  'ADDED:   Sunday, 27 October, 2013
  'CHANGES: Modified New constructor to flag Attach of ViewModel 
  '==================================================================
  Public Sub New(ByVal ParentCollection As PackageViewModelCollection, ByVal Attach As Boolean)
    ' The collection is assigned first so the base ParentListCollection is linked before anything
    ' else runs; only an attached item is added to the collection's vmList, and initialisation
    ' comes last.
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach = True Then Me.ParentCollection.vmList.Add(Me)
    ViewModelInitialisation()
  End Sub
  Private Sub ViewModelInitialisation()
    ' Starts on the first tab; the menu toolbar is only built at run time, never in the designer.
    SelectedTabIndex = 0
    ItemTypeDsc = "Packages"
    If Bootstrapper.isDesignMode = False Then
      DefineMenuToolBar()
    End If
  End Sub
  ''' <summary>
  ''' Left empty; no linked tables are loaded for a package.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub
  Protected Overrides Sub InitLookupViewModel()
    ' The lookup view model gets a fresh LKPackageModel before it is published through
    ' LKViewModel, so the proxy getters see a lookup that already has a model.
    Dim LK As New LKPackageViewModel()
    LK.LKPackageModel = New LKPackageModel
    LKViewModel = LK
  End Sub

  '==========================================================================================
  'ADDED:   Monday, 25 August, 2014
  '==========================================================================================
  Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
  Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      ' A parent collection's shared list always takes precedence, so the private field only
      ' serves items that have no collection.
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.AcademicYearLK
      Else
        Return m_AcademicYearLK
      End If
    End Get
    Set(value As List(Of LKAcademicYearViewModel))
      ' A change notifies AcademicYear rather than this property, so bindings on the year
      ' selection are refreshed.
      If ChangePropertyValue(m_AcademicYearLK, value, "") Then
        RaisePropertyChanged("AcademicYear")
      End If
    End Set
  End Property
  Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      ' The base class's available list is preferred. Without it, the full list is filtered to
      ' entries not archived: three years with one archived yield two. Nothing is returned when
      ' neither list exists.
      Dim BaseList = GetAvailableLK(Of LKAcademicYearViewModel)()
      If BaseList IsNot Nothing Then
        Return BaseList.ToList
      Else
        If AcademicYearLK IsNot Nothing Then Return AcademicYearLK.Where(Function(arg) arg.Archive = False).ToList Else Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Cached debtor lookup row; its ID is compared with Debtor to decide whether the getter must
  ''' start a new load.
  ''' </summary>
  Private m_Debtor_DebtorLK As LKDebtorViewModel
  Private m_PupilID_PupilLK As LKPupilViewModel
  Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
  Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
  Public Property Debtor_DebtorLK As LKDebtorViewModel
    Get
      ' A default (unset) Debtor Guid compares equal to Nothing, so no load is started for a
      ' record without a debtor.
      If Me.Debtor <> Nothing Then
        If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Me.Debtor Then
          ' The load task is not awaited, so this getter returns whatever is cached at this
          ' moment, possibly Nothing or a row for a previous debtor.
          System.Threading.Tasks.Task.Run(Function() EnsureDebtor_DebtorLKLoaded())
        End If
      End If
      Return m_Debtor_DebtorLK
    End Get
    Set(value As LKDebtorViewModel)
      ' The new row is cached first; if its ID differs from Debtor, the key is copied across,
      ' which flags the record through the Debtor setter. Assigning Nothing only clears the cache.
      m_Debtor_DebtorLK = value
      If m_Debtor_DebtorLK IsNot Nothing Then
        If Me.Debtor <> m_Debtor_DebtorLK.ID Then
          Me.Debtor = m_Debtor_DebtorLK.ID
          ' An attached item marks its collection and a detached one marks itself; the Debtor
          ' setter above has already set Modified either way.
          If Attached Then ParentCollection.Modified = True Else Modified = True
        End If
      End If
    End Set

  End Property
  Public ReadOnly Property Debtor_DisplayName As String
    Get
      ' The null-conditional read yields Nothing while no debtor row is cached.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)" Else Return Debtor_DebtorLK?.DisplayName
    End Get
  End Property
  '<Len=30>
  <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
  Public ReadOnly Property Debtor_AccountNo As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AccountNo Value)" Else Return Debtor_DebtorLK?.AccountNo
    End Get
  End Property
  Public ReadOnly Property Debtor_AccountNo_Label As String
    Get
      Dim sDsc As String = ""
      ' The user override is keyed on the prefixed name Debtor_AccountNo, while the localised text
      ' is keyed on the plain column name AccountNo.
      If Not UserGetLabelDsc("Debtor_AccountNo", sDsc) Then sDsc = EnsembleViewModel.GetTextString("AccountNo", "Account No")
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_AccountNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW_RECORD Then
            'Hide un-used lookup fields - ie If Len(x) > 0 then visible True 
            'Otherwise hide the field
            If Debtor_AccountNo = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '<Len=1>
  <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
  Public ReadOnly Property Debtor_DebtorStatus As String
    Get
      If Bootstrapper.isDesignMode Then Return "C" Else Return Debtor_DebtorLK?.DebtorStatus
    End Get
  End Property
  Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
    Get
      Dim sFormatted As String = ""
      ' A user formatter wins; otherwise the one-letter status code is spelled out: "H" gives
      ' "Held", and an unknown code such as "X", or no cached row, gives an empty string.
      If Not UserGetFormattedValue("Debtor_DebtorStatus", sFormatted) Then
        'Add your own code to conditionally format the value or 
        'Change to OnPropertyChanged to modify the value whenever the debtor_DebtorStatus value changes
        If Debtor_DebtorStatus Is Nothing Then
          sFormatted = ""
        Else
          Select Case Debtor_DebtorStatus
            Case "C" : sFormatted = "Closed"
            Case "H" : sFormatted = "Held"
            Case "N" : sFormatted = "Normal"
            Case Else : sFormatted = ""
          End Select

        End If
      End If
      Return sFormatted
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtorStatus_Label As String
    Get
      Dim sDsc As String = ""
      If Not UserGetLabelDsc("Debtor_DebtorStatus", sDsc) Then sDsc = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW_RECORD Then
            'Hide un-used lookup fields - ie If Len(x) > 0 then visible True 
            'Otherwise hide the field
            If Debtor_DebtorStatus = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '<Default(False)>
  <VSEditor("tblDebtor", "DebtAllowance")>
  Public ReadOnly Property Debtor_DebtAllowance As Boolean
    Get
      ' With no cached debtor row the nullable result is coalesced to False, so bindings always
      ' receive a Boolean.
      If Bootstrapper.isDesignMode Then Return False Else Return If(Debtor_DebtorLK?.DebtAllowance, False)
    End Get
  End Property
  Public ReadOnly Property Debtor_DebtAllowance_Label As String
    Get
      Dim sDsc As String = ""
      If Not UserGetLabelDsc("Debtor_DebtAllowance", sDsc) Then sDsc = EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property Debtor_DebtAllowance_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DebtAllowance")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW_RECORD Then
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  '<Length=16>
  '<Null>
  '<Format=dd-MMM-yy>
  <VSEditor("tblDebtor", "DebtAllowanceDate")>
  Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
    Get
      ' Design mode returns a fixed sample date; otherwise the value is Nothing while no debtor
      ' row is cached.
      If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000") Else Return Debtor_DebtorLK?.DebtAllowanceDate
    End Get
  End Property
  Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
    Get
      Dim sFormatted As String = ""
      If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", sFormatted) Then
        'Add your own code to conditionally format the value or 
        'Change to OnPropertyChanged to modify the value whenever the debtor_DebtAllowanceDate value changes
        If Debtor_DebtAllowanceDate.HasValue Then sFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
      End If
      Return sFormatted
    End Get
  End Property

  Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
    Get
      Dim sDsc As String = ""
      If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", sDsc) Then sDsc = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          If ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW_RECORD Then
            'Hide un-used lookup fields - ie If Len(x) > 0 then visible True 
            'Otherwise hide the field
            If Debtor_DebtAllowanceDate.HasValue = False Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

End Class
