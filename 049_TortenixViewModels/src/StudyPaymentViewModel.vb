' Exposes one study payment record to bound views. Each data property reads and writes the typed
' StudyPaymentModel held in the base class's ItemModelBase, and companion _Label, _Visible,
' _ToolTip and _Formatted properties supply display text and rules for the same field. Every
' getter first checks Bootstrapper.isDesignMode and returns a fixed value without touching the
' model; otherwise it reads ItemModel and falls back to the type's default when no model is set.
' Every setter follows the same order: capture the old value, let ChangePropertyValue write and
' report a change, raise notifications, mark the model and this item modified, push the dirty flag
' to ParentCollection when Attached, then report through PropertyModified. Label, visibility,
' tooltip and formatting each consult a user hook first and use built-in text or rules only when
' that hook declines.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class StudyPaymentViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' Typed reference to the owning collection; the ParentCollection setter mirrors it into the base
  ''' class's untyped ParentListCollection so both references point at the same object.
  ''' </summary>
  Private m_ParentCollection As StudyPaymentViewModelCollection
  Private m_StudyMember_StudyMemberLK As LKStudyMemberViewModel
  Private m_CardTransaction_CardTransactionLK As LKCardTransactionViewModel
  Private m_CardSchedule_CardScheduleLK As LKCardScheduleViewModel
  Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

  Public Property ParentCollection As StudyPaymentViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(value As StudyPaymentViewModelCollection)
      ' ChangePropertyValue is given an empty name, so the notification is raised explicitly on
      ' the next line; the base reference is updated only when the value actually changed, so
      ' reassigning the same collection does nothing.
      If ChangePropertyValue(m_ParentCollection, value, "") Then
        RaisePropertyChanged("ParentCollection")
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Overloads hides the base item property with a typed view of the same storage: reads DirectCast
  ''' ItemModelBase, so a base model of another type throws InvalidCastException while Nothing
  ''' passes through as Nothing; writes go straight into ItemModelBase.
  ''' </summary>
  Public Overloads Property ItemModel() As Tortenix.Models.StudyPaymentModel
    Get
      Return DirectCast(MyBase.ItemModelBase, Tortenix.Models.StudyPaymentModel)
    End Get
    Set(value As Tortenix.Models.StudyPaymentModel)
      MyBase.ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' VSEditor ties this property to the StudyPayment column of tblStudyPayment; every editable
  ''' property in this class carries the same table and column pairing.
  ''' </summary>
  <VSEditor("tblStudyPayment", "StudyPayment")>
  Public Property StudyPayment As Guid
    Get
      ' Design mode returns a fixed value and never reads ItemModel, so the getter works even when
      ' no model has been assigned.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.StudyPayment
        Else
          ' Nothing in a Guid-returning getter converts to the default Guid, so a missing model
          ' and an unset key read the same way.
          Return Nothing
        End If
      End If
    End Get
    Set(value As Guid)
      ' The old value is read before ChangePropertyValue writes the model, so PropertyModified
      ' receives the prior key rather than the new one.
      Dim z_OldValue As Guid = ItemModel.StudyPayment
      If ChangePropertyValue(ItemModel.StudyPayment, value, "StudyPayment") Then
        RaisePropertyChanged("StudyPayment")
      End If
      ' These steps run whether or not the value changed: assigning the same key still marks the
      ' model and this item modified and still calls PropertyModified; only the PropertyChanged
      ' notification depends on a real change.
      ItemModel.MarkAsModified()
      ' The dirty flag is pushed to the parent collection only while this item is attached, so a
      ' detached item tracks its own Modified state alone.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("StudyPayment", z_OldValue, True)
    End Set
  End Property

  Public ReadOnly Property StudyPayment_Label() As String
    Get
      Dim z_Result As String = ""
      ' The user hook gets first say and, when it returns True, the text it left in z_Result is
      ' used; otherwise GetTextString resolves the key with the English text as its default.
      If UserGetLabelDsc("StudyPayment", z_Result) = False Then
        z_Result = GetTextString("StudyPayment", "Study Payment")
      End If
      Return z_Result
    End Get
  End Property

  Public ReadOnly Property StudyPayment_Visible() As Boolean
    Get
      ' The user hook's verdict decides visibility: AlwaysHide and AlwaysShow override everything,
      ' VSDefine applies the built-in rule below, and any other value hides the field.
      Select Case UserCodeCheckVisibility("StudyPayment")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VSDefine
          ' For this key the built-in rule returns True in table view and in every other view mode
          ' alike, whatever the key's value.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.TableView Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StudyPayment_ToolTip() As String
    Get
      ' VB compares Nothing equal to an empty string, so a hook returning Nothing also falls back
      ' to the generated prompt text.
      Dim tip As String = UserDefinedToolTip("StudyPayment")
      If tip = "" Then tip = "Enter StudyPayment"
      Return tip
    End Get
  End Property

  Public ReadOnly Property StudyPaymentDateTime_Formatted() As String
    Get
      Dim z_Result As String = ""
      If UserGetFormattedValue("StudyPaymentDateTime", z_Result) = False Then
        ' The date uses the UI culture rather than the formatting culture, as two-digit day,
        ' abbreviated month name and two-digit year, so the month name follows the interface
        ' language.
        z_Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyPaymentDateTime)
      End If
      Return z_Result
    End Get
  End Property

  <VSEditor("tblStudyPayment", "StudyPaymentDateTime")>
  Public Property StudyPaymentDateTime As DateTime
    Get
      If Bootstrapper.isDesignMode Then
        ' CDate parses this text under the current culture's rules each time the getter runs in
        ' design mode.
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.StudyPaymentDateTime
        Else
          ' Nothing for DateTime yields DateTime.MinValue, which the table-view rule in
          ' StudyPaymentDateTime_Visible treats as an empty date.
          Return Nothing
        End If
      End If
    End Get
    Set(value As DateTime)
      Dim z_OldValue As DateTime = ItemModel.StudyPaymentDateTime
      ' When the date changes, both the raw value and its _Formatted text are announced so a bound
      ' display string refreshes together with the date.
      If ChangePropertyValue(ItemModel.StudyPaymentDateTime, value, "StudyPaymentDateTime") Then
        RaisePropertyChanged("StudyPaymentDateTime")
        RaisePropertyChanged("StudyPaymentDateTime_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("StudyPaymentDateTime", z_OldValue, True)
    End Set
  End Property

  Public ReadOnly Property StudyPaymentDateTime_Label() As String
    Get
      Dim z_Result As String = ""
      If UserGetLabelDsc("StudyPaymentDateTime", z_Result) = False Then
        z_Result = GetTextString("StudyPaymentDateTime", "Study Payment Date Time")
      End If
      Return z_Result
    End Get
  End Property

  Public ReadOnly Property StudyPaymentDateTime_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("StudyPaymentDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VSDefine
          If ViewMode = TortenixCoreEnums.ViewModeEnum.TableView Then
            ' In table view the field is hidden when the date equals Nothing, that is
            ' DateTime.MinValue; this also happens when ItemModel is missing, because the getter
            ' then returns that same default.
            If StudyPaymentDateTime = Nothing Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StudyPaymentDateTime_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("StudyPaymentDateTime")
      If tip = "" Then tip = "Enter StudyPaymentDateTime"
      Return tip
    End Get
  End Property

  ' *** LookupItem Object ***

  <VSEditor("tblStudyPayment", "StudyMember")>
  Public Property StudyMember As Guid
    Get
      ' Only the Guid key of the related study member is read and written here; the getter follows
      ' the same design-mode and missing-model rules as StudyPayment.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.StudyMember
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Guid)
      ' As with the other setters, the old key is captured first so PropertyModified can report
      ' both values after the model has been written.
      Dim z_OldValue As Guid = ItemModel.StudyMember
      If ChangePropertyValue(ItemModel.StudyMember, value, "StudyMember") Then
        RaisePropertyChanged("StudyMember")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("StudyMember", z_OldValue, True)
    End Set
  End Property

  Public ReadOnly Property StudyMember_Label() As String
    Get
      Dim z_Result As String = ""
      If UserGetLabelDsc("StudyMember", z_Result) = False Then
        z_Result = GetTextString("StudyMember", "Study Member")
      End If
      Return z_Result
    End Get
  End Property

  Public ReadOnly Property StudyMember_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("StudyMember")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VSDefine
          ' Like the StudyPayment key, this field stays visible in every view mode under VSDefine,
          ' even when the key is the default Guid.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.TableView Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property StudyMember_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("StudyMember")
      If tip = "" Then tip = "Enter StudyMember"
      Return tip
    End Get
  End Property

  Public ReadOnly Property Fee_Formatted() As String
    Get
      Dim z_Result As String = ""
      If UserGetFormattedValue("Fee", z_Result) = False Then
        ' {0:c} formats with the thread's current culture, not the UI culture used for the date,
        ' so 1234.5 becomes £1,234.50 under en-GB or $1,234.50 under en-US.
        z_Result = String.Format("{0:c}", Fee)
      End If
      Return z_Result
    End Get
  End Property

  <VSEditor("tblStudyPayment", "Fee")>
  Public Property Fee As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        ' The design-mode amount is 1, which is nonzero, so under VSDefine the table-view rule in
        ' Fee_Visible keeps the field shown.
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Fee
        Else
          ' Nothing for Decimal is 0, so a missing model reads as a zero fee and is hidden in
          ' table view by Fee_Visible.
          Return Nothing
        End If
      End If
    End Get
    Set(value As Decimal)
      Dim z_OldValue As Decimal = ItemModel.Fee
      ' When the value differs, both Fee and Fee_Formatted are announced; the modified bookkeeping
      ' after this block runs even when it does not.
      If ChangePropertyValue(ItemModel.Fee, value, "Fee") Then
        RaisePropertyChanged("Fee")
        RaisePropertyChanged("Fee_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Fee", z_OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Fee_Label() As String
    Get
      Dim z_Result As String = ""
      If UserGetLabelDsc("Fee", z_Result) = False Then
        z_Result = GetTextString("Fee", "Fee")
      End If
      Return z_Result
    End Get
  End Property

  Public ReadOnly Property Fee_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Fee")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VSDefine
          If ViewMode = TortenixCoreEnums.ViewModeEnum.TableView Then
            ' Zero hides the fee in table view only; in other view modes a zero fee is still
            ' shown. Example: Fee 0 in table view gives False, Fee 12.50 gives True.
            If Fee = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Fee_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("Fee")
      If tip = "" Then tip = "Enter Fee"
      Return tip
    End Get
  End Property

  Public ReadOnly Property Bursary1Amt_Formatted() As String
    Get
      Dim z_Result As String = ""
      If UserGetFormattedValue("Bursary1Amt", z_Result) = False Then
        ' Same currency rule as Fee_Formatted, applied unless the user hook supplies its own text
        ' for this key.
        z_Result = String.Format("{0:c}", Bursary1Amt)
      End If
      Return z_Result
    End Get
  End Property

  <VSEditor("tblStudyPayment", "Bursary1Amt")>
  Public Property Bursary1Amt As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Bursary1Amt
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Decimal)
      ' The old amount is kept for PropertyModified before the model field is overwritten.
      Dim z_OldValue As Decimal = ItemModel.Bursary1Amt
      If ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
        RaisePropertyChanged("Bursary1Amt")
        RaisePropertyChanged("Bursary1Amt_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Bursary1Amt", z_OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Bursary1Amt_Label() As String
    Get
      Dim z_Result As String = ""
      If UserGetLabelDsc("Bursary1Amt", z_Result) = False Then
        z_Result = GetTextString("Bursary1Amt", "Bursary 1Amt")
      End If
      Return z_Result
    End Get
  End Property

  Public ReadOnly Property Bursary1Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VSDefine
          If ViewMode = TortenixCoreEnums.ViewModeEnum.TableView Then
            ' Each bursary amount is judged on its own in table view, so Bursary1Amt 0 with
            ' Bursary2Amt 50 hides the first field and shows the second.
            If Bursary1Amt = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Bursary1Amt_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("Bursary1Amt")
      If tip = "" Then tip = "Enter Bursary1Amt"
      Return tip
    End Get
  End Property

  Public ReadOnly Property Bursary2Amt_Formatted() As String
    Get
      Dim z_Result As String = ""
      If UserGetFormattedValue("Bursary2Amt", z_Result) = False Then
        z_Result = String.Format("{0:c}", Bursary2Amt)
      End If
      Return z_Result
    End Get
  End Property

  <VSEditor("tblStudyPayment", "Bursary2Amt")>
  Public Property Bursary2Amt As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Bursary2Amt
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Decimal)
      Dim z_OldValue As Decimal = ItemModel.Bursary2Amt
      If ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
        RaisePropertyChanged("Bursary2Amt")
        RaisePropertyChanged("Bursary2Amt_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Bursary2Amt", z_OldValue, True)
    End Set
  End Property

  Public ReadOnly Property Bursary2Amt_Label() As String
    Get
      Dim z_Result As String = ""
      If UserGetLabelDsc("Bursary2Amt", z_Result) = False Then
        z_Result = GetTextString("Bursary2Amt", "Bursary 2Amt")
      End If
      Return z_Result
    End Get
  End Property

  Public ReadOnly Property Bursary2Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VSDefine
          If ViewMode = TortenixCoreEnums.ViewModeEnum.TableView Then
            ' Same zero test as Bursary1Amt; the two amounts are never combined or compared in
            ' this class.
            If Bursary2Amt = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Bursary2Amt_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("Bursary2Amt")
      If tip = "" Then tip = "Enter Bursary2Amt"
      Return tip
    End Get
  End Property

  Public ReadOnly Property DiscountCodeAmt_Formatted() As String
    Get
      Dim z_Result As String = ""
      If UserGetFormattedValue("DiscountCodeAmt", z_Result) = False Then
        ' A negative discount formats with the culture's negative currency pattern, for example
        ' ($5.00) or -$5.00 depending on the culture.
        z_Result = String.Format("{0:c}", DiscountCodeAmt)
      End If
      Return z_Result
    End Get
  End Property

  <VSEditor("tblStudyPayment", "DiscountCodeAmt")>
  Public Property DiscountCodeAmt As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.DiscountCodeAmt
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Decimal)
      Dim z_OldValue As Decimal = ItemModel.DiscountCodeAmt
      ' Only the raw amount and its formatted text are announced on change; no other amount in
      ' this class is recalculated from the discount.
      If ChangePropertyValue(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
        RaisePropertyChanged("DiscountCodeAmt")
        RaisePropertyChanged("DiscountCodeAmt_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("DiscountCodeAmt", z_OldValue, True)
    End Set
  End Property

  Public ReadOnly Property DiscountCodeAmt_Label() As String
    Get
      Dim z_Result As String = ""
      If UserGetLabelDsc("DiscountCodeAmt", z_Result) = False Then
        z_Result = GetTextString("DiscountCodeAmt", "Discount Code Amt")
      End If
      Return z_Result
    End Get
  End Property

  Public ReadOnly Property DiscountCodeAmt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiscountCodeAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VSDefine
          If ViewMode = TortenixCoreEnums.ViewModeEnum.TableView Then
            ' A zero discount hides the field in table view; a negative discount is nonzero and so
            ' stays visible.
            If DiscountCodeAmt = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DiscountCodeAmt_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("DiscountCodeAmt")
      If tip = "" Then tip = "Enter DiscountCodeAmt"
      Return tip
    End Get
  End Property

  Public ReadOnly Property GoodsValue_Formatted() As String
    Get
      Dim z_Result As String = ""
      If UserGetFormattedValue("GoodsValue", z_Result) = False Then
        z_Result = String.Format("{0:c}", GoodsValue)
      End If
      Return z_Result
    End Get
  End Property

  <VSEditor("tblStudyPayment", "GoodsValue")>
  Public Property GoodsValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          ' The goods value is read straight from the model; nothing here derives it from the fee,
          ' bursaries or discount.
          Return ItemModel.GoodsValue
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Decimal)
      Dim z_OldValue As Decimal = ItemModel.GoodsValue
      If ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
        RaisePropertyChanged("GoodsValue")
        RaisePropertyChanged("GoodsValue_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("GoodsValue", z_OldValue, True)
    End Set
  End Property

  Public ReadOnly Property GoodsValue_Label() As String
    Get
      Dim z_Result As String = ""
      If UserGetLabelDsc("GoodsValue", z_Result) = False Then
        z_Result = GetTextString("GoodsValue", "Goods Value")
      End If
      Return z_Result
    End Get
  End Property

  Public ReadOnly Property GoodsValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("GoodsValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VSDefine
          If ViewMode = TortenixCoreEnums.ViewModeEnum.TableView Then
            ' The test is an exact Decimal comparison, so a goods value of 0.001 is kept visible
            ' while 0 and 0.000 are hidden.
            If GoodsValue = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property GoodsValue_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("GoodsValue")
      If tip = "" Then tip = "Enter GoodsValue"
      Return tip
    End Get
  End Property

  Public ReadOnly Property VATValue_Formatted() As String
    Get
      Dim z_Result As String = ""
      If UserGetFormattedValue("VATValue", z_Result) = False Then
        z_Result = String.Format("{0:c}", VATValue)
      End If
      Return z_Result
    End Get
  End Property

  <VSEditor("tblStudyPayment", "VATValue")>
  Public Property VATValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          ' VATValue is read and stored as given; this class does not derive it from GoodsValue,
          ' so any relation between the two is kept outside this code.
          Return ItemModel.VATValue
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Decimal)
      Dim z_OldValue As Decimal = ItemModel.VATValue
      If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
        RaisePropertyChanged("VATValue")
        RaisePropertyChanged("VATValue_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("VATValue", z_OldValue, True)
    End Set
  End Property

  Public ReadOnly Property VATValue_Label() As String
    Get
      Dim z_Result As String = ""
      If UserGetLabelDsc("VATValue", z_Result) = False Then
        z_Result = GetTextString("VATValue", "VATValue")
      End If
      Return z_Result
    End Get
  End Property

  Public ReadOnly Property VATValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VSDefine
          If ViewMode = TortenixCoreEnums.ViewModeEnum.TableView Then
            ' A zero VAT amount hides the field in table view, independently of whether GoodsValue
            ' is shown.
            If VATValue = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VATValue_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("VATValue")
      If tip = "" Then tip = "Enter VATValue"
      Return tip
    End Get
  End Property

  Public ReadOnly Property PaidAmount_Formatted() As String
    Get
      Dim z_Result As String = ""
      If UserGetFormattedValue("PaidAmount", z_Result) = False Then
        z_Result = String.Format("{0:c}", PaidAmount)
      End If
      Return z_Result
    End Get
  End Property

  <VSEditor("tblStudyPayment", "PaidAmount")>
  Public Property PaidAmount As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          ' Like the other amounts, a missing model reads as 0 here, which PaidAmount_Visible then
          ' hides in table view.
          Return ItemModel.PaidAmount
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Decimal)
      Dim z_OldValue As Decimal = ItemModel.PaidAmount
      If ChangePropertyValue(ItemModel.PaidAmount, value, "PaidAmount") Then
        RaisePropertyChanged("PaidAmount")
        ' Announcing PaidAmount_Formatted alongside the amount keeps any bound currency text in
        ' step with the stored value.
        RaisePropertyChanged("PaidAmount_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PaidAmount", z_OldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaidAmount_Label() As String
    Get
      Dim z_Result As String = ""
      If UserGetLabelDsc("PaidAmount", z_Result) = False Then
        z_Result = GetTextString("PaidAmount", "Paid Amount")
      End If
      Return z_Result
    End Get
  End Property

  Public ReadOnly Property PaidAmount_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaidAmount")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VSDefine
          If ViewMode = TortenixCoreEnums.ViewModeEnum.TableView Then
            ' A zero paid amount hides the field in table view; in any other view mode it is shown
            ' regardless of value.
            If PaidAmount = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaidAmount_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("PaidAmount")
      If tip = "" Then tip = "Enter PaidAmount"
      Return tip
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 30 is carried on the editor attribute; the setter shown neither trims nor checks the
  ''' length of the text it stores.
  ''' </summary>
  <VSEditor("tblStudyPayment", "CardFirstName", MaxLength:=30)>
  Public Property CardFirstName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CardFirstName Value)"
      Else
        ' Unlike the value-type properties, a missing model makes this getter return Nothing
        ' itself, not an empty string.
        If ItemModel IsNot Nothing Then
          Return ItemModel.CardFirstName
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely: the old name stays and no modified flag or
      ' PropertyModified call occurs; an empty string, by contrast, is stored and marks the item
      ' modified.
      If value IsNot Nothing Then
        Dim z_OldValue As String = ItemModel.CardFirstName
        If ChangePropertyValue(ItemModel.CardFirstName, value, "CardFirstName") Then
          RaisePropertyChanged("CardFirstName")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("CardFirstName", z_OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property CardFirstName_Label() As String
    Get
      Dim z_Result As String = ""
      ' As with the other labels, a True result from the user hook replaces the default text
      ' completely for this key.
      If UserGetLabelDsc("CardFirstName", z_Result) = False Then
        z_Result = GetTextString("CardFirstName", "Card First Name")
      End If
      Return z_Result
    End Get
  End Property

End Class
