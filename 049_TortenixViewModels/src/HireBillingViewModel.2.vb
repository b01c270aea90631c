' Binds the billing figures of a hire billing record to the screen: remission, discount, goods
' value, VAT and package, plus a hire lookup. Each field comes with companion label, visibility,
' tooltip and, for money values, formatted-text properties, and the user hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) override the built-in
' defaults. Getters read from ItemModel when it exists and otherwise from the lookup view model
' created in InitLookupViewModel. Setters write to ItemModel, then flag the model, the owning
' collection and this view model as modified and report the old value through PropertyModified.
' Lookup lists are taken from the parent collection whenever one is set, so items in the same
' collection share them.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports System.Collections.ObjectModel

Partial Public Class HireBillingViewModel
  Inherits ListModifyItemBaseViewModel

  ' ***********************************************************************************
  ' ***********************************************************************************
  '
  '                N O N    S T A N D A R D   V I E W M O D E L   C O D I N G
  '                Errors on CODE SAFE or carriage return here
  '
  ' ***********************************************************************************
  ' ***********************************************************************************
#Region "Properties"
  ''' <summary>
  ''' Checkbox view of the optional Remission value: checked exactly when Remission holds a value,
  ''' so the UI state is always derived and never stored separately.
  ''' </summary>
  Public Property Remission_IsChecked As Boolean
    Get
      Return Remission.HasValue
    End Get
    Set(value As Boolean)
      ' The old state is captured before any change so PropertyModified can report the before
      ' value even when the remission is cleared.
      Dim OldValue As Boolean = Remission.HasValue
      If Not value Then
        ' Unchecking clears the remission, which makes the getter return False on the next read.
        Remission = Nothing
      Else
        ' AvailableRemissionLK can return Nothing as well as an empty list, so both cases are
        ' tested. In either case Remission is left untouched, the getter keeps returning False,
        ' and the notification raised below lets a bound checkbox fall back to unchecked.
        If AvailableRemissionLK Is Nothing OrElse AvailableRemissionLK.Count = 0 Then
          DisplayMessage("Select " & Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
        Else
          ' Checking the box picks the first available, non-archived remission as the default
          ' choice. The user can change it afterwards through the remission lookup.
          Remission_RemissionLK = AvailableRemissionLK(0)
          RaisePropertyChanged("Remission_RemissionLK")
        End If
      End If
      ' Raised on every path, including the failed one, so the bound checkbox re-reads the real
      ' state rather than keeping the click. Remission_Visible is refreshed too because in View
      ' mode it depends on Remission having a value.
      RaisePropertyChanged("Remission_IsChecked")
      RaisePropertyChanged("Remission_Visible")
      PropertyModified(Of Boolean)("Remission_IsChecked", OldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Visibility follows the user code result: Hidden and Visible are final, and any unlisted result
  ''' hides the field. Under Standard the field shows in every mode except View, where it is hidden
  ''' while no remission is set. For example, View mode with Remission = Nothing gives False.
  ''' </summary>
  Public ReadOnly Property Remission_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Remission.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Remission_ToolTip As String
    Get
      ' A user-defined tooltip wins. An empty result falls back to the built-in text.
      Dim sToolTip As String = UserDefinedToolTip("Remission")
      If sToolTip = "" Then sToolTip = "Enter Remission"
      Return sToolTip
    End Get
  End Property

  Public ReadOnly Property RemissionAmt_Formatted As String
    Get
      Dim sValue As String = ""
      ' If the user hook supplies no formatted text, the amount is shown in the current culture's
      ' currency format ("{0:c}"), so 12.5 appears with the culture's currency symbol and two
      ' decimal places.
      If Not UserGetFormattedValue("RemissionAmt", sValue) Then sValue = String.Format("{0:c}", RemissionAmt)
      Return sValue
    End Get
  End Property

  <VSEditor("tblHireBilling", "RemissionAmt")>
  Public Property RemissionAmt As Decimal
    Get
      ' Source precedence is design mode placeholder, then the bound item model, then the lookup
      ' view model, then zero. This lets the property be read in the designer and before a model
      ' is loaded.
      Dim dValue As Decimal
      If Bootstrapper.isDesignMode Then
        dValue = 1D
      ElseIf Not ItemModel Is Nothing Then
        dValue = ItemModel.RemissionAmt
      ElseIf Not LKHireBillingViewModel Is Nothing Then
        dValue = LKHireBillingViewModel.GetValue(Of Decimal)("RemissionAmt")
      Else
        dValue = 0D
      End If
      Return dValue
    End Get
    Set(value As Decimal)
      ' Read before ChangePropertyValue runs, because that call writes the new amount into
      ' ItemModel.
      Dim OldValue As Decimal = ItemModel.RemissionAmt
      ' Change notifications for the value and its formatted text fire only when
      ' ChangePropertyValue reports a change. The modified flags below are set on every
      ' assignment, even an unchanged one.
      If ChangePropertyValue(ItemModel.RemissionAmt, value, "RemissionAmt") Then
        RaisePropertyChanged("RemissionAmt")
        RaisePropertyChanged("RemissionAmt_Formatted")
      End If
      ItemModel.MarkAsModified()
      ' Only an attached item has its parent collection flagged, so the collection-level save
      ' state reflects edits to its members.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' Reports the old and new values under the field name so other code can react to the edit.
      PropertyModified(Of Decimal)("RemissionAmt", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property RemissionAmt_Label As String
    Get
      Dim sLabel As String = ""
      ' A user-defined label takes precedence. Otherwise the text comes from
      ' EnsembleViewModel.GetTextString, with "Remission Amt" as the default when the key has no
      ' entry.
      If Not UserGetLabelDsc("RemissionAmt", sLabel) Then sLabel = EnsembleViewModel.GetTextString("RemissionAmt", "Remission Amt")
      Return sLabel
    End Get
  End Property

  ''' <summary>
  ''' Same rules as the other visibility properties, with "empty" meaning zero: in View mode a
  ''' RemissionAmt of 0 hides the field, while any non-zero amount, negative included, shows it.
  ''' </summary>
  Public ReadOnly Property RemissionAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RemissionAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If RemissionAmt = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RemissionAmt_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("RemissionAmt")
      If sToolTip = "" Then sToolTip = "Enter RemissionAmt"
      Return sToolTip
    End Get
  End Property

  <VSEditor("tblHireBilling", "DiscountDsc", MaxLength:=255)>
  Public Property DiscountDsc As String
    Get
      ' Same source precedence as the numeric fields. The last fallback is Nothing rather than an
      ' empty string.
      If Bootstrapper.isDesignMode Then
        Return "(DiscountDsc Value)"
      ElseIf Not ItemModel Is Nothing Then
        Return ItemModel.DiscountDsc
      ElseIf Not LKHireBillingViewModel Is Nothing Then
        Return LKHireBillingViewModel.GetValue(Of String)("DiscountDsc")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely: the stored description is kept and nothing is
      ' flagged as modified. To blank the field a caller must assign an empty string.
      If Not value Is Nothing Then
        ' The old text is captured first because ChangePropertyValue overwrites
        ' ItemModel.DiscountDsc.
        Dim OldValue As String = ItemModel.DiscountDsc
        If ChangePropertyValue(ItemModel.DiscountDsc, value, "DiscountDsc") Then
          RaisePropertyChanged("DiscountDsc")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("DiscountDsc", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DiscountDsc_Label As String
    Get
      Dim sLabel As String = ""
      ' Falls back to the "Discount" text key, so this label and Discount_Label share the same
      ' default wording.
      If Not UserGetLabelDsc("DiscountDsc", sLabel) Then sLabel = EnsembleViewModel.GetTextString("DiscountDsc", "Discount")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property DiscountDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiscountDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic, comparing a string with "" is also True when the string is Nothing.
            ' A missing description therefore hides the field in View mode just as an empty one
            ' does.
            If DiscountDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DiscountDsc_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("DiscountDsc")
      If sToolTip = "" Then sToolTip = "Enter DiscountDsc"
      Return sToolTip
    End Get
  End Property

  Public ReadOnly Property Discount_Formatted As String
    Get
      Dim sValue As String = ""
      ' Currency formatting applies only when the user hook returns False. Otherwise the hook's
      ' text is shown as given.
      If Not UserGetFormattedValue("Discount", sValue) Then sValue = String.Format("{0:c}", Discount)
      Return sValue
    End Get
  End Property

  <VSEditor("tblHireBilling", "Discount")>
  Public Property Discount As Decimal
    Get
      Dim dValue As Decimal
      ' The design mode placeholder of 1 lets the designer show a non-zero value, so
      ' Discount_Visible does not hide the field there.
      If Bootstrapper.isDesignMode Then
        dValue = 1D
      ElseIf Not ItemModel Is Nothing Then
        dValue = ItemModel.Discount
      ElseIf Not LKHireBillingViewModel Is Nothing Then
        dValue = LKHireBillingViewModel.GetValue(Of Decimal)("Discount")
      Else
        dValue = 0D
      End If
      Return dValue
    End Get
    Set(value As Decimal)
      ' Captured ahead of the write so PropertyModified receives the value before the edit.
      Dim OldValue As Decimal = ItemModel.Discount
      ' The formatted companion is refreshed together with the raw value so both bindings stay in
      ' step.
      If ChangePropertyValue(ItemModel.Discount, value, "Discount") Then
        RaisePropertyChanged("Discount")
        RaisePropertyChanged("Discount_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Decimal)("Discount", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Discount_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc("Discount", sLabel) Then sLabel = EnsembleViewModel.GetTextString("Discount", "Discount")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property Discount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Discount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A Discount of exactly 0 is treated as "not set" and hidden in View mode. In Add or
            ' Edit modes it still shows so it can be entered.
            If Discount = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Discount_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("Discount")
      If sToolTip = "" Then sToolTip = "Enter Discount"
      Return sToolTip
    End Get
  End Property

  Public ReadOnly Property GoodsValue_Formatted As String
    Get
      Dim sValue As String = ""
      ' The text is recomputed from GoodsValue on each read, which is why the setter raises
      ' GoodsValue_Formatted along with GoodsValue.
      If Not UserGetFormattedValue("GoodsValue", sValue) Then sValue = String.Format("{0:c}", GoodsValue)
      Return sValue
    End Get
  End Property

  <VSEditor("tblHireBilling", "GoodsValue")>
  Public Property GoodsValue As Decimal
    Get
      Dim dValue As Decimal
      ' Same precedence as the other money fields: design placeholder, item model, lookup view
      ' model, then zero.
      If Bootstrapper.isDesignMode Then
        dValue = 1D
      ElseIf Not ItemModel Is Nothing Then
        dValue = ItemModel.GoodsValue
      ElseIf Not LKHireBillingViewModel Is Nothing Then
        dValue = LKHireBillingViewModel.GetValue(Of Decimal)("GoodsValue")
      Else
        dValue = 0D
      End If
      Return dValue
    End Get
    Set(value As Decimal)
      ' Old value first, because ChangePropertyValue replaces ItemModel.GoodsValue.
      Dim OldValue As Decimal = ItemModel.GoodsValue
      If ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
        RaisePropertyChanged("GoodsValue")
        RaisePropertyChanged("GoodsValue_Formatted")
      End If
      ' The item, its collection and this view model are marked as modified whether or not the
      ' value actually changed.
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Decimal)("GoodsValue", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property GoodsValue_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc("GoodsValue", sLabel) Then sLabel = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property GoodsValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("GoodsValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A zero goods value is hidden in View mode only.
            If GoodsValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property GoodsValue_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("GoodsValue")
      If sToolTip = "" Then sToolTip = "Enter GoodsValue"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' VATRate is a Single, unlike the Decimal money fields, and has no _Formatted companion, so it
  ''' is shown by whatever format the binding applies.
  ''' </summary>
  <VSEditor("tblHireBilling", "VATRate")>
  Public Property VATRate As Single
    Get
      ' Design mode returns 1.0 so the field is visible in the designer.
      If Bootstrapper.isDesignMode Then
        Return 1.0F
      ElseIf Not ItemModel Is Nothing Then
        Return ItemModel.VATRate
      ElseIf Not LKHireBillingViewModel Is Nothing Then
        Return LKHireBillingViewModel.GetValue(Of Single)("VATRate")
      Else
        Return 0.0F
      End If
    End Get
    Set(value As Single)
      ' Captured before ChangePropertyValue writes the new rate into ItemModel.
      Dim OldValue As Single = ItemModel.VATRate
      ' Only VATRate itself is notified. VATValue is a separate stored field, and nothing here
      ' recalculates it from the rate.
      If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
        RaisePropertyChanged("VATRate")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Single)("VATRate", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property VATRate_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc("VATRate", sLabel) Then sLabel = EnsembleViewModel.GetTextString("VATRate", "VATRate")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property VATRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An exact floating-point comparison with 0: only a rate that is precisely zero is
            ' hidden in View mode.
            If VATRate = 0.0F Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VATRate_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("VATRate")
      If sToolTip = "" Then sToolTip = "Enter VATRate"
      Return sToolTip
    End Get
  End Property

  Public ReadOnly Property VATValue_Formatted As String
    Get
      Dim sValue As String = ""
      ' Falls back to culture currency formatting of VATValue when no user format is supplied.
      If Not UserGetFormattedValue("VATValue", sValue) Then sValue = String.Format("{0:c}", VATValue)
      Return sValue
    End Get
  End Property

  <VSEditor("tblHireBilling", "VATValue")>
  Public Property VATValue As Decimal
    Get
      Dim dValue As Decimal
      ' Same source order as the other Decimal fields.
      If Bootstrapper.isDesignMode Then
        dValue = 1D
      ElseIf Not ItemModel Is Nothing Then
        dValue = ItemModel.VATValue
      ElseIf Not LKHireBillingViewModel Is Nothing Then
        dValue = LKHireBillingViewModel.GetValue(Of Decimal)("VATValue")
      Else
        dValue = 0D
      End If
      Return dValue
    End Get
    Set(value As Decimal)
      ' Old value read before the write so PropertyModified can report it.
      Dim OldValue As Decimal = ItemModel.VATValue
      If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
        RaisePropertyChanged("VATValue")
        RaisePropertyChanged("VATValue_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Decimal)("VATValue", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property VATValue_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc("VATValue", sLabel) Then sLabel = EnsembleViewModel.GetTextString("VATValue", "VATValue")
      Return sLabel
    End Get
  End Property

  Public ReadOnly Property VATValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A zero VAT value is hidden in View mode and shown in every other mode.
            If VATValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VATValue_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("VATValue")
      If sToolTip = "" Then sToolTip = "Enter VATValue"
      Return sToolTip
    End Get
  End Property

  <VSEditor("tblHireBilling", "Package")>
  Public Property Package As Guid?
    Get
      Dim gValue As Guid?
      ' Package is an optional key: Nothing means no package is linked.
      If Bootstrapper.isDesignMode Then
        gValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Not ItemModel Is Nothing Then
        ' Copies the nullable through explicitly, so a model without a package yields Nothing.
        If ItemModel.Package.HasValue Then
          gValue = ItemModel.Package
        Else
          gValue = Nothing
        End If
      ElseIf Not LKHireBillingViewModel Is Nothing Then
        gValue = LKHireBillingViewModel.GetValue(Of Guid?)("Package")
      Else
        gValue = Nothing
      End If
      Return gValue
    End Get
    Set(value As Guid?)
      ' The previous key, possibly Nothing, is kept for PropertyModified.
      Dim OldValue As Guid? = ItemModel.Package
      ' Assigning Nothing is allowed here and is how Package_IsChecked clears the link.
      If ChangePropertyValue(ItemModel.Package, value, "Package") Then
        RaisePropertyChanged("Package")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("Package", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Package_Label As String
    Get
      Dim sLabel As String = ""
      If Not UserGetLabelDsc("Package", sLabel) Then sLabel = EnsembleViewModel.GetTextString("Package", "Package")
      Return sLabel
    End Get
  End Property

  ''' <summary>
  ''' Checkbox view of whether a package is linked. Checked exactly when Package has a value.
  ''' </summary>
  Public Property Package_IsChecked As Boolean
    Get
      Return Package.HasValue
    End Get
    Set(value As Boolean)
      ' Old state captured before any clearing so the change report is accurate.
      Dim OldValue As Boolean = Package.HasValue
      ' Only unchecking has an effect: it clears Package. Checking the box leaves Package
      ' unchanged, so the getter stays False until a package is assigned elsewhere.
      If Not value Then
        Package = Nothing
      End If
      ' Raised in both directions so a checkbox ticked with no package re-reads False.
      ' Package_Visible is refreshed because it depends on Package having a value in View mode.
      RaisePropertyChanged("Package_IsChecked")
      RaisePropertyChanged("Package_Visible")
      PropertyModified(Of Boolean)("Package_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Package_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Package")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode the field is hidden when no package is linked, even though its checkbox
            ' could still be shown.
            If Not Package.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Package_ToolTip As String
    Get
      Dim sToolTip As String = UserDefinedToolTip("Package")
      If sToolTip = "" Then sToolTip = "Enter Package"
      Return sToolTip
    End Get
  End Property

  Public ReadOnly Property FormWidth As Integer
    Get
      ' A positive size from the user hook wins. Zero or a negative value selects the default
      ' width of 800. The hook is called once to test and again to return.
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule for height: any positive user value, otherwise 680.
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 680
      End If
    End Get
  End Property
#End Region

#Region "Common Variables"
  ''' <summary>
  ''' Declared WithEvents so Handles clauses in the class can subscribe to the collection's change
  ''' events.
  ''' </summary>
  Private WithEvents vmLK As ObservableCollection(Of ILKHireBillingViewModel)

  ''' <summary>
  ''' Provides a list of valid values for this item
  ''' </summary>
  ''' <value>LKAcademicYearViewModel List</value>
  ''' <returns>Simple List of type SIS_ViewModel.LKAcademicYearViewModel</returns>
  ''' <remarks>
  ''' <para>Modification history:</para>
  ''' <list type="table">
  ''' <listheader>
  ''' <term>Date</term>
  ''' <description>Modification</description>
  ''' </listheader>
  ''' <item>
  ''' <term>30/03/2017</term>
  ''' <description>Created</description>
  ''' </item>
  ''' </list></remarks>

  Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      'Already has a parent so should not have it's own list
      If Not ParentCollection Is Nothing Then
        ' Returning the parent's list means every item in a collection shares one lookup list.
        ' While a parent exists, the private field set below is ignored by this getter.
        Return ParentCollection.AcademicYearLK
      End If
      Return m_AcademicYearLK
    End Get
    Set(value As List(Of LKAcademicYearViewModel))
      ' The setter always stores into the private field, which only takes effect for an item with
      ' no parent collection. On a change it notifies "AcademicYear" rather than this property, so
      ' bindings on the selected value refresh.
      If ChangePropertyValue(m_AcademicYearLK, value, "") Then
        RaisePropertyChanged("AcademicYear")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Provides a list of valid values for the LookupListType
  ''' </summary>
  ''' <value>LKAcademicYearViewModel List</value>
  ''' <returns>Simple List of type SIS_ViewModel.LKAcademicYearViewModel</returns>
  ''' <remarks>
  ''' <para>Modification history:</para>
  ''' <list type="table">
  ''' <listheader>
  ''' <term>Date</term>
  ''' <description>Modification</description>
  ''' </listheader>
  ''' <item>
  ''' <term>30/03/2017</term>
  ''' <description>Created</description>
  ''' </item>
  ''' </list></remarks>
  Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      ' A list from GetAvailableLK takes precedence. Otherwise only entries not archived
      ' are offered. Returns Nothing when neither source exists, so callers must check for
      ' Nothing, not just an empty list.
      Dim oAvailable = GetAvailableLK(Of LKAcademicYearViewModel)()
      If Not oAvailable Is Nothing Then
        Return oAvailable.ToList
      End If
      If Not AcademicYearLK Is Nothing Then
        ' Archived entries are dropped only in this fallback path. A list from GetAvailableLK is
        ' returned as a copy with no archive filter.
        Return AcademicYearLK.Where(Function(x) Not x.Archive).ToList
      End If
      Return Nothing
    End Get
  End Property
  ''' <summary>
  ''' Provides a list of valid values for this item
  ''' </summary>
  ''' <value>LKBursaryViewModel List</value>
  ''' <returns>Simple List of type SIS_ViewModel.LKBursaryViewModel</returns>
  ''' <remarks>
  ''' <para>Modification history:</para>
  ''' <list type="table">
  ''' <listheader>
  ''' <term>Date</term>
  ''' <description>Modification</description>
  ''' </listheader>
  ''' <item>
  ''' <term>30/03/2017</term>
  ''' <description>Created</description>
  ''' </item>
  ''' </list></remarks>

  Public Property BursaryLK As List(Of LKBursaryViewModel)
    Get
      'Already has a parent so should not have it's own list
      If Not ParentCollection Is Nothing Then
        ' A parent collection, when present, supplies the shared bursary list.
        Return ParentCollection.BursaryLK
      End If
      Return m_BursaryLK
    End Get
    Set(value As List(Of LKBursaryViewModel))
      ' Writes only the private field and refreshes bindings on "Bursary" when the list changes.
      If ChangePropertyValue(m_BursaryLK, value, "") Then
        RaisePropertyChanged("Bursary")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Provides a list of valid values for the LookupListType
  ''' </summary>
  ''' <value>LKBursaryViewModel List</value>
  ''' <returns>Simple List of type SIS_ViewModel.LKBursaryViewModel</returns>
  ''' <remarks>
  ''' <para>Modification history:</para>
  ''' <list type="table">
  ''' <listheader>
  ''' <term>Date</term>
  ''' <description>Modification</description>
  ''' </listheader>
  ''' <item>
  ''' <term>30/03/2017</term>
  ''' <description>Created</description>
  ''' </item>
  ''' </list></remarks>
  Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
    Get
      ' Same precedence as the academic year list: GetAvailableLK first, then BursaryLK filtered to
      ' not archived, else Nothing.
      Dim oAvailable = GetAvailableLK(Of LKBursaryViewModel)()
      If Not oAvailable Is Nothing Then
        Return oAvailable.ToList
      End If
      If Not BursaryLK Is Nothing Then
        Return BursaryLK.Where(Function(x) Not x.Archive).ToList
      End If
      Return Nothing
    End Get
  End Property
  ''' <summary>
  ''' Provides a list of valid values for this item
  ''' </summary>
  ''' <value>LKRemissionViewModel List</value>
  ''' <returns>Simple List of type SIS_ViewModel.LKRemissionViewModel</returns>
  ''' <remarks>
  ''' <para>Modification history:</para>
  ''' <list type="table">
  ''' <listheader>
  ''' <term>Date</term>
  ''' <description>Modification</description>
  ''' </listheader>
  ''' <item>
  ''' <term>30/03/2017</term>
  ''' <description>Created</description>
  ''' </item>
  ''' </list></remarks>

  Public Property RemissionLK As List(Of LKRemissionViewModel)
    Get
      'Already has a parent so should not have it's own list
      If Not ParentCollection Is Nothing Then
        ' The parent collection's remission list takes priority over this item's own list.
        Return ParentCollection.RemissionLK
      End If
      Return m_RemissionLK
    End Get
    Set(value As List(Of LKRemissionViewModel))
      ' The notification goes to "Remission", which is the value picked from this list.
      If ChangePropertyValue(m_RemissionLK, value, "") Then
        RaisePropertyChanged("Remission")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Provides a list of valid values for the LookupListType
  ''' </summary>
  ''' <value>LKRemissionViewModel List</value>
  ''' <returns>Simple List of type SIS_ViewModel.LKRemissionViewModel</returns>
  ''' <remarks>
  ''' <para>Modification history:</para>
  ''' <list type="table">
  ''' <listheader>
  ''' <term>Date</term>
  ''' <description>Modification</description>
  ''' </listheader>
  ''' <item>
  ''' <term>30/03/2017</term>
  ''' <description>Created</description>
  ''' </item>
  ''' </list></remarks>
  Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
    Get
      ' Same precedence as the other Available lists: a GetAvailableLK result is returned
      ' unfiltered, otherwise RemissionLK without archived entries, otherwise Nothing.
      ' Remission_IsChecked treats Nothing and an empty list alike as "nothing to pick".
      Dim oAvailable = GetAvailableLK(Of LKRemissionViewModel)()
      If Not oAvailable Is Nothing Then
        Return oAvailable.ToList
      End If
      If Not RemissionLK Is Nothing Then
        Return RemissionLK.Where(Function(x) Not x.Archive).ToList
      End If
      Return Nothing
    End Get
  End Property


  ''' <summary>
  ''' Lazily resolves the hire record behind HireID for display. When HireID is not empty and the
  ''' cached lookup is missing or belongs to a different ID, a background lookup is started. The
  ''' getter does not wait for it and returns the current cache, which can be Nothing or the
  ''' previous hire until the reply arrives.
  ''' </summary>
  Public Property HireID_HireLK As LKHireViewModel
    Get
      If Not HireID = Guid.Empty Then
        ' if there is no m_HireID_HireLK or it does not match the current FK ID then go look for it
        If m_HireID_HireLK Is Nothing OrElse m_HireID_HireLK.ID <> HireID Then
          ' The proxy call runs on a background task so reading the property never blocks the UI.
          ' The cache is replaced only on success, and a failed lookup leaves the old value in
          ' place.
          Task.Run(
              Async Function()
                Dim Reply = Await New Tortenix.DataProxy.HireProxy().HireLookupItemAsync(HireID, False)
                If Reply.Success Then m_HireID_HireLK = New LKHireViewModel With {.LKHireModel = Reply.Model}
                ' Raised whether or not the lookup succeeded. Bound display text re-reads
                ' HireID_DisplayName, which reads this property again and picks up the new cache.
                RaisePropertyChanged("HireID_DisplayName")
              End Function
                   )
        End If
      End If
      Return m_HireID_HireLK
    End Get
    Set
      ' The assigned lookup is cached before any check, including Nothing. Assigning Nothing
      ' leaves HireID as it was.
      m_HireID_HireLK = Value
      ' HireID is written only when the selected lookup points to a different hire, so
      ' re-selecting the same hire marks nothing as modified.
      If Not m_HireID_HireLK Is Nothing AndAlso Not HireID = m_HireID_HireLK.ID Then
        HireID = m_HireID_HireLK.ID
        ' An attached item flags its parent collection, while a detached one flags itself, which
        ' differs from the field setters above that set both.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property HireID_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      End If

      ' Returns Nothing while the hire lookup is unresolved. Reading it can start the background
      ' lookup, whose completion raises this property's change.
      Return HireID_HireLK?.DisplayName
    End Get
  End Property

  ''' <summary>
  ''' Creates an item for the given collection. When Attach is True the item adds itself to the
  ''' collection's vmList straight away, so ParentCollection must not be Nothing in that case. A
  ''' detached item keeps the reference only for lookup lists and parent links.
  ''' </summary>
  Public Sub New(ParentCollection As HireBillingViewModelCollection, Attach As Boolean)
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach Then
      Me.ParentCollection.vmList.Add(Me)
    End If
    ' Runs after the parent link and attach flag are set, because the toolbar set up in
    ' initialisation may depend on them.
    ViewModelInitialisation()
  End Sub
  Private Sub ViewModelInitialisation()
    ' Starts on the first tab and sets the item type text used by the base view model.
    SelectedTabIndex = 0
    ItemTypeDsc = "HireBillings"
    ' The menu toolbar is not built in the designer.
    If Not Bootstrapper.isDesignMode Then
      DefineMenuToolBar()
    End If
  End Sub
  Protected Overrides Sub LoadLinkedTables()

  End Sub

#End Region
  ''' <summary>
  ''' Gives each item a lookup view model with an empty model. That view model is the fallback read
  ''' source for every getter when ItemModel is Nothing.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    LKViewModel = New LKHireBillingViewModel With {
        .LKHireBillingModel = New LKHireBillingModel
    }
  End Sub

#Region "Internal ViewModels"
  ''' <summary>
  ''' Exposes the base class's LKViewModel as its concrete type for the field getters above.
  ''' </summary>
  Public ReadOnly Property LKHireBillingViewModel As LKHireBillingViewModel
    Get
      Return LKViewModel
    End Get
  End Property

#End Region
#Region "IAttachableViewModel"
  ''' <summary>
  ''' A detached item with no collection has no parent record card. Otherwise the collection's
  ''' parent is passed through.
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property

  ''' <summary>
  ''' Like ParentRecordCardViewModel: Nothing without a collection, else the collection's container.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

#End Region
End Class 'HireBillingViewModel
