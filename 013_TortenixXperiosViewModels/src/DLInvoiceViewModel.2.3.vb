#If ((DATAPROXY = "SERVERSIDE") OrElse (DATAPROXY = "DATASERVER")) OrElse (DATAPROXY = "LOCAL") Then
Imports Tortenix.Xperios.Models
#End If
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModels.DataService
Imports System.ComponentModel


'''<summary>
'''DLInvoiceViewModel Entity
'''The DLInvoice table holds header level info for AP and AR invoices.   Each entry will have one or more lines in the DLInvoiceLine table.
'''
'''x:Key=DLInvoice
'''</summary>
Partial Public Class DLInvoiceViewModel
  Inherits ContactLedgerViewModel
#Region "Editables:"
  '''<Editable Summary="EditOrderNoDsc" ModelFieldName="OrderNo" TimeStamp="13-Nov-2024 7:49:13 PM">The Order Number.  Order numbers can be used to document related AP or AR Contact transactions but should be held on the </Editable>
  <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
  Public Property OrderNo As String
    Get
      ' Sources are tried in a fixed order: the designer placeholder, then the loaded ItemModel,
      ' then the lookup view model. When none applies the getter returns Nothing, which the
      ' View-mode visibility check treats like "".
      If Bootstrapper.IsDesignMode Then
        Return "(" & "OrderNo Value" & ")"
      ElseIf (ItemModel IsNot Nothing) Then
        ' A loaded ItemModel always wins, even when a lookup view model is also present.
        Return ItemModel.OrderNo
      ElseIf (LKDLInvoiceViewModel IsNot Nothing) Then
        ' The value is read by field name, so the name must match the key the lookup view model
        ' uses for this column.
        Return LKDLInvoiceViewModel.GetValue(Of String)("OrderNo")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored rather than stored, so the order number can be blanked only by
      ' assigning "". Without an ItemModel the assignment is dropped, so an instance backed only
      ' by the lookup view model cannot be changed through this property.
      If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
        ' The prior value is read before ChangePropertyValue writes the new one, so
        ' PropertyModified receives the value that was replaced.
        Dim oldValue As String = ItemModel.OrderNo
        If ChangePropertyValue(Of String)(ItemModel.OrderNo, value, "OrderNo") Then RaisePropertyChanged("OrderNo")
        ' These steps run whether or not ChangePropertyValue reported a change. Assigning the
        ' current value still marks the model, the parent collection and this view model as
        ' modified.
        ItemModel.MarkAsModified()
        ' The parent collection is flagged only while this item is attached to one. A detached
        ' item records the edit on itself alone.
        If Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("OrderNo", oldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property OrderNo_Label As String
    Get
      Dim OrderNoDsc As String = ""
      ' A user-defined label takes precedence. Otherwise the language string for the key
      ' "OrderNo" is used, with "Order No" as its fallback text.
      If Not UserGetLabelDsc("OrderNo", OrderNoDsc) Then
        OrderNoDsc = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
      End If
      Return OrderNoDsc
    End Get
  End Property
  Public ReadOnly Property OrderNo_Visible As Boolean
    Get
      ' Under CheckValue the field is always shown in edit modes. In View mode it is shown only
      ' when it holds a value. Any unrecognised result hides it.
      Select Case UserCodeCheckVisibility("OrderNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic a Nothing string compares equal to "". A missing order number is
            ' therefore hidden in View mode just like a blank one.
            If OrderNo = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property OrderNo_ToolTip As String
    Get
      ' A user-defined tooltip is used when set; otherwise the tooltip is empty.
      Dim xOrderNo As String = UserDefinedToolTip("OrderNo")
      If xOrderNo = "" Then xOrderNo = ""
      Return xOrderNo
    End Get
  End Property
#End Region '"Editables:"
#Region "Formatted Editables:"
  '''<Editable Summary="PaidValueDsc" ModelFieldName="PaidValue" TimeStamp="13-Nov-2024 7:49:13 PM">The paid amount of the invoice.  A typical invoice will either be unpaid or fully paid.  In case of partial payments this field contains the total amount of payments made towards the invoice.   </Editable>
  Public ReadOnly Property PaidValue_Formatted As String
    Get
      Dim PaidValueDsc As String = ""
      If Not UserGetFormattedValue("PaidValue", PaidValueDsc) Then
        ' The amount uses the currency format of the current culture. For example, 1234.5 gives
        ' "$1,234.50" under en-US and "£1,234.50" under en-GB. A user-defined formatted value
        ' takes precedence.
        PaidValueDsc = $"{PaidValue:c}"
      End If
      Return PaidValueDsc
    End Get
  End Property
  '''<Editable Summary="PaidValueDsc" ModelFieldName="PaidValue" TimeStamp="13-Nov-2024 7:49:13 PM">The paid amount of the invoice.  A typical invoice will either be unpaid or fully paid.  In case of partial payments this field contains the total amount of payments made towards the invoice.   </Editable>
  <VSEditor("tblDLInvoice", "PaidValue")>
  Public Property PaidValue As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        ' The designer shows 1 so that the formatted text and the visibility check have a
        ' non-zero amount to render.
        Return 1
      ElseIf (ItemModel IsNot Nothing) Then
        Return ItemModel.PaidValue
      ElseIf (LKDLInvoiceViewModel IsNot Nothing) Then
        Return LKDLInvoiceViewModel.GetValue(Of Decimal)("PaidValue")
      Else
        ' Nothing converts to the Decimal default, so a view model with no source reports 0 and
        ' PaidValue_Visible hides it in View mode.
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      If (ItemModel IsNot Nothing) Then
        Dim oldValue As Decimal = ItemModel.PaidValue
        ' PaidValue_Formatted is derived from this value, so its bindings are told to refresh at
        ' the same time. Both notifications are skipped when the value is unchanged.
        If ChangePropertyValue(Of Decimal)(ItemModel.PaidValue, value, "PaidValue") Then
          RaisePropertyChanged("PaidValue")
          RaisePropertyChanged("PaidValue_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of Decimal)("PaidValue", oldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PaidValue_Label As String
    Get
      Dim PaidValueDsc As String = ""
      If Not UserGetLabelDsc("PaidValue", PaidValueDsc) Then
        PaidValueDsc = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
      End If
      Return PaidValueDsc
    End Get
  End Property
  Public ReadOnly Property PaidValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaidValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A zero amount counts as empty, so an unpaid invoice shows no paid value in View
            ' mode.
            If PaidValue = 0 Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property PaidValue_ToolTip As String
    Get
      Dim xPaidValue As String = UserDefinedToolTip("PaidValue")
      If xPaidValue = "" Then xPaidValue = ""
      Return xPaidValue
    End Get
  End Property
#End Region '"Formatted Editables:"
#Region "Foreign Key:"
  '''<Editable Summary="PaymentScheduleDsc" ModelFieldName="PaymentSchedule" TimeStamp="13-Nov-2024 7:49:13 PM">Code that indicates a payment schedule to be applied.   This code can code to multiple payment events as detailed in the PaymentSchedule master table.    Using a Payment schedule ensures that multiple payments due on separate dates are automatically calculated. The payment schedule is integral to the AP and AR functionality and will automatically control when related payments are due and when reminders or chasers are presented.</Editable>
  '''<ForeignKey AssocVM="PaymentScheduleRefVM" RefModelType="PaymentScheduleModel" ModelType="DLInvoiceModel" AssocKey="ID" TimeStamp="13-Nov-2024 7:49:13 PM">The PaymentSchedule ForeignKey provides access to the 1-N PaymentScheduleRef association</ForeignKey>
  '''<Association FKName="PaymentSchedule" VMRefType="PaymentScheduleModel" ModelType="DLInvoiceModel" AssocKeyNames="ID" TimeStamp="13-Nov-2024 7:49:13 PM">Code that indicates a payment schedule to be applied.   This code can code to multiple payment events as detailed in the PaymentSchedule master table.    Using a Payment schedule ensures that multiple payments due on separate dates are automatically calculated. The payment schedule is integral to the AP and AR functionality and will automatically control when related payments are due and when reminders or chasers are presented.</Association>
  <VSEditor("tblDLInvoice", "PaymentSchedule")>
  Public Property PaymentSchedule As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf (ItemModel IsNot Nothing) Then
        If ItemModel.PaymentSchedule.HasValue Then
          Return ItemModel.PaymentSchedule
        Else
          Return Nothing
        End If
      ElseIf (LKDLInvoiceViewModel IsNot Nothing) Then
        Return LKDLInvoiceViewModel.GetValue(Of Guid?)("PaymentSchedule")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Unlike the String setters, this one accepts Nothing, and that is how the key is cleared.
      ' Unchecking PaymentSchedule_IsChecked depends on it.
      If (ItemModel IsNot Nothing) Then
        Dim oldValue As Guid? = ItemModel.PaymentSchedule
        If ChangePropertyValue(Of Guid?)(ItemModel.PaymentSchedule, value, "PaymentSchedule") Then
          RaisePropertyChanged("PaymentSchedule")
          ' The visibility and lookup bindings depend on the key, so they are refreshed with it.
          ' They are not refreshed when the assigned value equals the current one.
          RaisePropertyChanged("PaymentSchedule_Visible")
          RaisePropertyChanged("PaymentSchedule_PaymentScheduleLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of Guid?)("PaymentSchedule", oldValue, True)
      End If
    End Set
  End Property
  '''<Summary>
  '''The Model Property PaymentSchedule of the Model DLInvoiceModel maps to a ForeignKey of type Guid? and is thus a candidate to be considered as an Association.
  '''This means that the Guid? based Model property PaymentSchedule is to be considered a Foereign Key of values that map to actual entries of type PaymentScheduleModel (Association Class) 
  '''This fact is detected automatically and as a consequence this VM has a number of custom and sometimes derived properties that expose all sorts of Model or ViewModel related goodness
  '''of the Association class that the Model either directly or indirectly links to using this FK
  '''
  '''In other words this makes it very easy for you to write UI code in XAML that exposes things like FirstName (Of PaymentScheduleModel) direct from this class
  '''
  '''This facility exposes an IsChecked property so that a UI Can Bind to this property directly PaymentSchedule_IsChecked
  '''if value is True, this will result in a read from the database of the Association record that will automatically expose it's own properties
  '''setting the value to True will set the PaymentSchedule Guid? to something useful, as selected in UI
  '''if value is False, then the forwigner key Guid? is set to NULL
  '''
  '''Additionally this facility exposes an instance of a PaymentScheduleRefViewModel that exposes all the Associated PaymentScheduleModel members and also itself exposes a ReferenceID property
  ''' that maps to the Guid? ForeignKey in this class
  ''' 
  '''</Summary>
  Public Property PaymentSchedule_IsChecked As Boolean
    Get
      ' The checked state has no storage of its own. It is derived from whether the key has a
      ' value, so it follows every change to PaymentSchedule.
      Return PaymentSchedule.HasValue
    End Get
    Set(value As Boolean)
      ' The prior state is read before the clear so that the change record below gets it. The
      ' notifications and that record are issued on every set, even when the checked state did
      ' not change.
      Dim oldValue As Boolean = PaymentSchedule.HasValue
      ' Only False has an effect. It clears the key through the PaymentSchedule setter, and that
      ' setter does nothing when ItemModel is Nothing. Setting True changes no data, so this
      ' property reads True only after a key has been assigned to PaymentSchedule by other
      ' means.
      If Not value Then PaymentSchedule = Nothing
      RaisePropertyChanged("PaymentSchedule_IsChecked")
      RaisePropertyChanged("PaymentSchedule_Visible")
      ' This record is kept under the name PaymentSchedule_IsChecked. It is separate from the
      ' PaymentSchedule record that the setter writes when the key is cleared.
      PropertyModified(Of Boolean)("PaymentSchedule_IsChecked", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property PaymentSchedule_Label As String
    Get
      Dim PaymentScheduleDsc As String = ""
      If Not UserGetLabelDsc("PaymentSchedule", PaymentScheduleDsc) Then
        PaymentScheduleDsc = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
      End If
      Return PaymentScheduleDsc
    End Get
  End Property
  Public ReadOnly Property PaymentSchedule_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaymentSchedule")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not PaymentSchedule.HasValue Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property PaymentSchedule_ToolTip As String
    Get
      Dim xPaymentSchedule As String = UserDefinedToolTip("PaymentSchedule")
      If xPaymentSchedule = "" Then xPaymentSchedule = ""
      Return xPaymentSchedule
    End Get
  End Property
#End Region '"Foreign Key:"
#Region "Code Lookup:"
  '''<Editable Summary="Status_Value" ModelFieldName="Status" TimeStamp="13-Nov-2024 7:49:13 PM">The Status indicates the current state of the invoice.   By default this field is blank indicating a normal invoice entry.   (N)ormal invoices are the default and no specific code is required.   In general you should avoid using Normal as this is the default condition, however if you wanted to explicitly mark an invoice as being NOT something else you could choose the Normal option.    There are three specific codes to be aware of
  '''(D)isputed - indicates that the invoice is to be disputed and that it is being held back from payment.  Common causes are that service was not delivered or the item was not supplied, or perhaps it was damaged on delivery.   Another reason could be inflated charges.   In such cases the Disputed invoice will be held back from payment.   Once the matter has been resored the disputed invoice may be paid.   Typically after a short period an automated reminder will be sent to the vendor indicating that payment is being withheld
  '''(P)ending - Indicates that the Invoice has yet to be formally processed.   Many times a prospective invoice is received before a probale payment date.     This said the payment is not due to be paid until the logistics of the payment date arrives.    The Pending code is used in this instance.  As the invoice only becomes due for payment on some future date it falls into the Pending category until changed to Normal and is not included in most payables proceessing until such time that it's status is changed to Normal.    Few vendors will allow you to ignore their pending invoices.    They will want to ensure that their commercial paperwork is in place and updated so that everything is ready for on the day that the invoice becomes eligible for payment.    An automatic reminder will be sent to the vendor indicating that their invoice cannot yet be processed.
  '''(R)eview - Set as Review to indicate the the invoice is deemed to be possibly problematic and requires further review.    You may review an invoice and mark it as requiring your being directly involved in it's processing or you may simply decide to review the transaction while it is still pending.    Often in this case the Review status is simply an administrative labour saving hoop indicating that a responsible or knowing person has already checked the invoice.   Few vendors understand what this indicates.    For all accounting purposes an invoice marked for Review is already Normal and can be processed as such.
  '''Resulting processing reports and screens will allow you to include or exclude such marginal invoices based on your preferences.
  '''
  '''</Editable>
  Public Overrides ReadOnly Property Status_Formatted As String
    Get
      Dim _ReadVal As String = ""
      ' A user-defined formatted value takes precedence over the built-in code names below.
      ' Those names are returned as written and are not passed through XperiosLanguage, unlike
      ' the labels.
      If Not UserGetFormattedValue("Status", _ReadVal) Then
        If Status Is Nothing Then Return ""
        ' Only the four codes D, N, P and R have display names. A blank or any other code
        ' formats as "", so the blank default does not read as Normal.
        Select Case Status
          Case "D" : Return "Disputed"
          Case "N" : Return "Normal"
          Case "P" : Return "Pending"
          Case "R" : Return "Review"
          Case Else : Return ""
        End Select
      End If
      Return _ReadVal
    End Get
  End Property
  '''<Editable Summary="Status_Value" ModelFieldName="Status" TimeStamp="13-Nov-2024 7:49:13 PM">The Status indicates the current state of the invoice.   By default this field is blank indicating a normal invoice entry.   (N)ormal invoices are the default and no specific code is required.   In general you should avoid using Normal as this is the default condition, however if you wanted to explicitly mark an invoice as being NOT something else you could choose the Normal option.    There are three specific codes to be aware of
  '''(D)isputed - indicates that the invoice is to be disputed and that it is being held back from payment.  Common causes are that service was not delivered or the item was not supplied, or perhaps it was damaged on delivery.   Another reason could be inflated charges.   In such cases the Disputed invoice will be held back from payment.   Once the matter has been resored the disputed invoice may be paid.   Typically after a short period an automated reminder will be sent to the vendor indicating that payment is being withheld
  '''(P)ending - Indicates that the Invoice has yet to be formally processed.   Many times a prospective invoice is received before a probale payment date.     This said the payment is not due to be paid until the logistics of the payment date arrives.    The Pending code is used in this instance.  As the invoice only becomes due for payment on some future date it falls into the Pending category until changed to Normal and is not included in most payables proceessing until such time that it's status is changed to Normal.    Few vendors will allow you to ignore their pending invoices.    They will want to ensure that their commercial paperwork is in place and updated so that everything is ready for on the day that the invoice becomes eligible for payment.    An automatic reminder will be sent to the vendor indicating that their invoice cannot yet be processed.
  '''(R)eview - Set as Review to indicate the the invoice is deemed to be possibly problematic and requires further review.    You may review an invoice and mark it as requiring your being directly involved in it's processing or you may simply decide to review the transaction while it is still pending.    Often in this case the Review status is simply an administrative labour saving hoop indicating that a responsible or knowing person has already checked the invoice.   Few vendors understand what this indicates.    For all accounting purposes an invoice marked for Review is already Normal and can be processed as such.
  '''Resulting processing reports and screens will allow you to include or exclude such marginal invoices based on your preferences.
  '''
  '''</Editable>
  <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
  Public Overrides Property Status As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' The designer shows the Disputed code so that the formatted text has a name to display.
        Return "D"
      ElseIf (ItemModel IsNot Nothing) Then
        Return ItemModel.Status
      ElseIf (LKDLInvoiceViewModel IsNot Nothing) Then
        Return LKDLInvoiceViewModel.GetValue(Of String)("Status")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored, so the status is reset to the blank default by assigning "". An
      ' ItemModel is required, as with the other setters.
      If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
        Dim oldValue As String = ItemModel.Status
        If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
          RaisePropertyChanged("Status")
          ' Status_Formatted is derived from the code, so its bindings are refreshed along with
          ' it.
          RaisePropertyChanged("Status_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("Status", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Status_Label As String
    Get
      Dim StatusDsc As String = ""
      If Not UserGetLabelDsc("Status", StatusDsc) Then
        StatusDsc = XperiosLanguage.GetLanguageString("Status", "Status")
      End If
      Return StatusDsc
    End Get
  End Property
  Public Overrides ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A blank and a Nothing status both count as empty here. An invoice left with the
            ' blank default therefore shows no status in View mode.
            If Status = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Status_Disputed_Visible As Boolean
    Get
      ' This is the visibility of a single choice, keyed as "Status_" followed by the choice
      ' name. A single choice has no value to test, so CheckValue shows it. Only NoVisible or an
      ' unrecognised result hides it.
      Select Case UserCodeCheckVisibility("Status_Disputed")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Status_Normal_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status_Normal")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Status_Pending_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status_Pending")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Status_Review_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status_Review")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property Status_ToolTip As String
    Get
      Dim xStatus As String = UserDefinedToolTip("Status")
      ' Unlike the other tooltips, Status falls back to the language string keyed
      ' "Status_ToolTip", whose default text is "".
      If xStatus = "" Then xStatus = XperiosLanguage.GetLanguageString("Status_ToolTip", "")
      Return xStatus
    End Get
  End Property
#End Region '"Code Lookup:"
#Region "Editable Collection Properties:"
  '''<Editable Summary="TagsDsc" ModelFieldName="Tags" TimeStamp="13-Nov-2024 7:49:13 PM">Tags allow you to attch useful searchable metadata to any transaction in Xperios.   You specify whatever key words you like and after setting one or more tags you can search for all Fact entries with matching tags.   For example if you specify Household Utilities as a Tag for all of you utility bills you can later search for all entries with the Household Utilities tag and get a hit on all of the household bills.   Tags can xpand to any number of descriptive keywords that can be used for ad-hoc reporting.</Editable>
  <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
  Public Property Tags As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(" & "Tags Value" & ")"
      ElseIf (ItemModel IsNot Nothing) Then
        Return ItemModel.Tags
      ElseIf (LKDLInvoiceViewModel IsNot Nothing) Then
        Return LKDLInvoiceViewModel.GetValue(Of String)("Tags")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored here too, so tags are cleared by assigning "".
      If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
        Dim oldValue As String = ItemModel.Tags
        If ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") Then RaisePropertyChanged("Tags")
        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("Tags", oldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Tags_Label As String
    Get
      Dim TagsDsc As String = ""
      If Not UserGetLabelDsc("Tags", TagsDsc) Then
        TagsDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
      End If
      Return TagsDsc
    End Get
  End Property
  Public ReadOnly Property Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Blank or Nothing tags are hidden in View mode.
            If Tags = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Tags_ToolTip As String
    Get
      Dim xTags As String = UserDefinedToolTip("Tags")
      If xTags = "" Then xTags = ""
      Return xTags
    End Get
  End Property
#End Region '"Editable Collection Properties:"
#Region "Read Only Properties:"
#Region "Formatted Properties:"
  '''<ReadOnly Summary="TransDateDsc" ModelFieldType="DateTime" TimeStamp="13-Nov-2024 7:49:13 PM">The Transaction date is the key, primary and some times only date field that is associated with an entry in the database.  The transaction date is used to search and sort the database and allocates a record to a specific day of the year.   The transaction date is the most important and most often changed date field associated with a database entry.  In some cases the transaction date may be all that is required to designate a particular database entry
  '''</ReadOnly>
  Public ReadOnly Property TransDate_Formatted As String
    Get
      Dim _ReadVal As String = ""
      If Not UserGetFormattedValue("TransDate", _ReadVal) Then
        ' The date is formatted with the UI culture, not the formatting culture, so month
        ' abbreviations follow the interface language. The pattern gives a two-digit day, an
        ' abbreviated month and a two-digit year, so dates a century apart format the same.
        _ReadVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
      End If
      Return _ReadVal
    End Get
  End Property
#End Region 'Formatted Properties:
  '''<ReadOnly Summary="TransDateDsc" ModelFieldType="DateTime" TimeStamp="13-Nov-2024 7:49:13 PM">The Transaction date is the key, primary and some times only date field that is associated with an entry in the database.  The transaction date is used to search and sort the database and allocates a record to a specific day of the year.   The transaction date is the most important and most often changed date field associated with a database entry.  In some cases the transaction date may be all that is required to designate a particular database entry
  '''</ReadOnly>
  Public Overrides Property TransDate As Date
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf (ItemModel IsNot Nothing) Then
        Return ItemModel.TransDate
      ElseIf (LKDLInvoiceViewModel IsNot Nothing) Then
        Return LKDLInvoiceViewModel.GetValue(Of Date)("TransDate")
      Else
        ' Nothing converts to the default Date, which TransDate_Visible treats as empty.
        Return Nothing
      End If
    End Get
    Set(value As Date)
      If (ItemModel IsNot Nothing) Then
        Dim oldValue As Date = ItemModel.TransDate
        If ChangePropertyValue(Of Date)(ItemModel.TransDate, value, "TransDate") Then
          RaisePropertyChanged("TransDate")
          ' TransDate_Formatted is derived from this value, so it is refreshed together with it.
          RaisePropertyChanged("TransDate_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of Date)("TransDate", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property TransDate_Label As String
    Get
      Dim TransDateDsc As String = ""
      If Not UserGetLabelDsc("TransDate", TransDateDsc) Then
        TransDateDsc = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
      End If
      Return TransDateDsc
    End Get
  End Property
  Public Overrides ReadOnly Property TransDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Comparing with Nothing tests for the default Date value, so an unset transaction
            ' date is hidden in View mode.
            If TransDate = Nothing Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property TransDate_ToolTip As String
    Get
      Dim xTransDate As String = UserDefinedToolTip("TransDate")
      If xTransDate = "" Then xTransDate = ""
      Return xTransDate
    End Get
  End Property
  ''' <summary>
  ''' This attribute marks the property read-only for System.ComponentModel consumers such as
  ''' property grids. Code can still assign it through the setter below.
  ''' </summary>
  <[ReadOnly](True)>
  Public Overrides Property TransID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf (ItemModel IsNot Nothing) Then
        Return ItemModel.TransID
      ElseIf (LKDLInvoiceViewModel IsNot Nothing) Then
        ' The lookup view model holds the key under the field name "ID", not "TransID", so this
        ' branch reads "ID". Renaming either side breaks the key for instances that have no
        ' ItemModel.
        Return LKDLInvoiceViewModel.GetValue(Of Guid)("ID")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      If (ItemModel IsNot Nothing) Then
        Dim oldValue As Guid = ItemModel.TransID
        If ChangePropertyValue(Of Guid)(ItemModel.TransID, value, "TransID") Then RaisePropertyChanged("TransID")
        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of Guid)("TransID", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property TransID_Label As String
    Get
      Dim TransIDDsc As String = ""
      If Not UserGetLabelDsc("TransID", TransIDDsc) Then
        TransIDDsc = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
      End If
      Return TransIDDsc
    End Get
  End Property
  '''<Editable Summary="TransIDDsc" ModelFieldName="TransID" TimeStamp="13-Nov-2024 7:49:13 PM">The TransID is the unique GUID based identifier that is assigned to an item of data whenever it is first created.   The TransID is central to Xperio's operations and is used to assocaite an entry to any related information.    For example the TransID of a financial transaction when used in Adjustments can be used as an explicit link to one or more related entries.   The relationship between the two is made explicit whwnever a common TransID is defined against each related entry.  In this way a financial transaction can be associated with a particular upload entry as well as also being able to be associated with any number of Fact entries using Tags.   In short the TransID is the keystone for Xperios and allows the underlying relationship model to operate.   GUID values are typically made up of a 36 digit long string of numbers and letters and look like this sample B8AF1EE2-0829-416D-A3FF-4665CC5BA5BE.  Fortunately this is never seen in normal Xperios operations and the key are handled by the system.</Editable>
  Public Overrides ReadOnly Property TransID_Visible As Boolean
    Get
      ' Under CheckValue the key is shown in every mode and whatever its value. Only NoVisible
      ' or an unrecognised result hides it.
      Select Case UserCodeCheckVisibility("TransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property TransID_ToolTip As String
    Get
      Dim xTransID As String = UserDefinedToolTip("TransID")
      If xTransID = "" Then xTransID = ""
      Return xTransID
    End Get
  End Property
  '''<ReadOnly Summary="TransNoDsc" ModelFieldType="int" TimeStamp="13-Nov-2024 7:49:13 PM">The TransNo is a numeric value that is used to represent a key to an entity in the local database.    The TransNo is a numeric value and while numeric values (and indeed GUID values are valid for Local database entries) their use is secondary and ideally you should use TransID instead of TransNo for all interactions.
  '''</ReadOnly>
  Public Overrides Property TransNo As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf (ItemModel IsNot Nothing) Then
        Return ItemModel.TransNo
      ElseIf (LKDLInvoiceViewModel IsNot Nothing) Then
        Return LKDLInvoiceViewModel.GetValue(Of Integer)("TransNo")
      Else
        ' Nothing converts to 0, which TransNo_Visible treats as empty.
        Return Nothing
      End If
    End Get
    Set(value As Integer)
      If (ItemModel IsNot Nothing) Then
        Dim oldValue As Integer = ItemModel.TransNo
        If ChangePropertyValue(Of Integer)(ItemModel.TransNo, value, "TransNo") Then RaisePropertyChanged("TransNo")
        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of Integer)("TransNo", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property TransNo_Label As String
    Get
      Dim TransNoDsc As String = ""
      If Not UserGetLabelDsc("TransNo", TransNoDsc) Then
        TransNoDsc = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
      End If
      Return TransNoDsc
    End Get
  End Property
  Public Overrides ReadOnly Property TransNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Zero counts as empty, so a record without a number hides TransNo in View mode.
            If TransNo = 0 Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property TransNo_ToolTip As String
    Get
      Dim xTransNo As String = UserDefinedToolTip("TransNo")
      If xTransNo = "" Then xTransNo = ""
      Return xTransNo
    End Get
  End Property
#Region "Formatted Properties:"
  '''<ReadOnly Summary="TransValueDsc" ModelFieldType="Decimal" TimeStamp="13-Nov-2024 7:49:13 PM">The TransValue holds the base value or amount associated with the Adjustment transaction.   While Tortenix Core expects all monetary values to be held in pennies (or the smallest denominations of the local currency) these only deal with whole numbers.  Tortenix Core has no facility for a decimal point, pennies or onwards and organisations implementing Tortenix Core in a true SaaS fashion would prefer to deal with values in the smallest denominations of the local currency.   Where the TransValue does not have the local currency then values are expected to be whole numbers.  Values will of course be held as decimals and the Tortenix Core multi-purpose decimal engine supports up to 20 digits and any number of decimals.  In the case of tortenix core decimals do not need to be rounded and all work at full precision.
  '''</ReadOnly>
  Public ReadOnly Property TransValue_Formatted As String
    Get
      Dim _ReadVal As String = ""
      If Not UserGetFormattedValue("TransValue", _ReadVal) Then
        ' Formatting matches PaidValue_Formatted: the current culture's currency format, unless
        ' a user-defined formatted value is set.
        _ReadVal = $"{TransValue:c}"
      End If
      Return _ReadVal
    End Get
  End Property
#End Region '"Formatted Properties:"
  '''<ReadOnly Summary="TransValueDsc" ModelFieldType="Decimal" TimeStamp="13-Nov-2024 7:49:13 PM">The TransValue holds the base value or amount associated with the Adjustment transaction.   While Tortenix Core expects all monetary values to be held in pennies (or the smallest denominations of the local currency) these only deal with whole numbers.  Tortenix Core has no facility for a decimal point, pennies or onwards and organisations implementing Tortenix Core in a true SaaS fashion would prefer to deal with values in the smallest denominations of the local currency.   Where the TransValue does not have the local currency then values are expected to be whole numbers.  Values will of course be held as decimals and the Tortenix Core multi-purpose decimal engine supports up to 20 digits and any number of decimals.  In the case of tortenix core decimals do not need to be rounded and all work at full precision.
  '''</ReadOnly>
  Public Overrides Property TransValue As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf (ItemModel IsNot Nothing) Then
        Return ItemModel.TransValue
      ElseIf (LKDLInvoiceViewModel IsNot Nothing) Then
        Return LKDLInvoiceViewModel.GetValue(Of Decimal)("TransValue")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      If (ItemModel IsNot Nothing) Then
        Dim oldValue As Decimal = ItemModel.TransValue
        If ChangePropertyValue(Of Decimal)(ItemModel.TransValue, value, "TransValue") Then
          RaisePropertyChanged("TransValue")
          ' TransValue_Formatted is derived from this value, so its bindings are refreshed with
          ' it.
          RaisePropertyChanged("TransValue_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then Me.ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of Decimal)("TransValue", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property TransValue_Label As String
    Get
      Dim TransValueDsc As String = ""
      If Not UserGetLabelDsc("TransValue", TransValueDsc) Then
        TransValueDsc = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
      End If
      Return TransValueDsc
    End Get
  End Property
  Public Overrides ReadOnly Property TransValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A zero amount counts as empty and is hidden in View mode.
            If TransValue = 0 Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property TransValue_ToolTip As String
    Get
      Dim xTransValue As String = UserDefinedToolTip("TransValue")
      If xTransValue = "" Then xTransValue = ""
      Return xTransValue
    End Get
  End Property
#End Region '"Read Only Properties:"
  ''' <summary>
  ''' This is a plain backing field. Assigning it raises no change notification and sets no
  ''' modified flag, so bindings see a replaced collection only when they read it again.
  ''' </summary>
  Public Property DLInvoiceLineViewModelCollection As DLInvoiceLineViewModelCollection
    Get
      Return _DLInvoiceLineViewModelCollection
    End Get
    Set(value As DLInvoiceLineViewModelCollection)
      _DLInvoiceLineViewModelCollection = value
    End Set
  End Property
End Class 'DLInvoiceViewModel
