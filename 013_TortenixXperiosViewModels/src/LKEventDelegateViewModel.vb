' Presents one event-delegate record to the UI. Each record field gets three read-only members:
' the value, a caption and a visibility flag. Values come from the model held in the base class's
' LKBaseModel. When in design mode or when no model is set, they return fixed values instead.
' Captions come from a user label lookup, or from the XperiosLanguage table when that lookup
' declines. Visibility maps the user visibility setting to a Boolean, and some fields also check
' their own value. EnsureItemLoadedAsync fills the model from EventDelegateProxy once, and only
' while none is set.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' The base class supplies LKBaseModel and RaisePropertyChanged, and every getter here reads
''' through them; this class adds no fields of its own.
''' </summary>
Public Class LKEventDelegateViewModel
  Inherits LKPupilActivityViewModel
  Implements ILKEventDelegateViewModel

  ''' <summary>
  ''' The constructor leaves the model unset, so until the setter or EnsureItemLoadedAsync supplies
  ''' one, every value getter returns its fallback branch.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' This is the one typed entry point to the record. The getter and setter both go through the
  ''' inherited LKBaseModel, so base-class code that reads LKBaseModel sees the same object.
  ''' </summary>
  Public Property LKEventDelegateModel As LKEventDelegateModel Implements ILKEventDelegateViewModel.LKEventDelegateModel
    Get
      Return LKBaseModel
    End Get
    Set(value As LKEventDelegateModel)
      LKBaseModel = value

      ' Only this property's name is announced. Bound properties that derive from the model, such
      ' as DelegateQty or the _Visible flags, get no separate notification from this setter.
      RaisePropertyChanged("LKEventDelegateModel")
    End Set
  End Property

  ''' <summary>
  ''' The override returns the model's own ID once a model is set, so the base class identifies the
  ''' row by the record's key. In design mode, or with no model, it returns the fixed GUID below.
  ''' </summary>
  Public Overrides ReadOnly Property ID As Guid
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      Return LKEventDelegateModel.ID
    End Get
  End Property

  'EventDelegate
  Public ReadOnly Property EventDelegate_Label As String
    Get
      Dim result As String = ""

      ' If the user label lookup returns True, the text it wrote into result is the caption.
      ' Otherwise the language table is asked for the key, with the English text as the second
      ' argument; this is how every _Label property in the class works.
      If Not UserGetLabelDsc("EventDelegate", result) Then

        Return XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDelegate_Visible As Boolean
    Get
      ' The user visibility setting decides first: Hide gives False and Show gives True.
      ' Notspecified gives True here because this field has no value test. Any other enum value
      ' falls to Case Else and hides the field, so an unexpected setting hides rather than shows.
      Select Case UserCodeCheckVisibility("EventDelegate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'EventID
  Public ReadOnly Property EventID As Guid Implements ILKEventDelegateViewModel.EventID
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' This requires the model's EventID to hold a value, because .Value is read without a
      ' HasValue check, unlike Remission and Subsidy below.
      Return LKEventDelegateModel.EventID.Value
    End Get
  End Property

  Public ReadOnly Property EventID_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("EventID", result) Then

        Return XperiosLanguage.GetLanguageString("EventID", "Event ID")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'LeadDelegateQty
  Public ReadOnly Property LeadDelegateQty As Integer Implements ILKEventDelegateViewModel.LeadDelegateQty
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        ' The integer fallback is 1 rather than 0, so with no model the zero test in
        ' LeadDelegateQty_Visible keeps the field shown.
        Return 1
      End If

      Return LKEventDelegateModel.LeadDelegateQty
    End Get
  End Property

  Public ReadOnly Property LeadDelegateQty_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("LeadDelegateQty", result) Then

        Return XperiosLanguage.GetLanguageString("LeadDelegateQty", "Lead Delegate Qty")

      End If

      Return result
    End Get

  End Property

  Public ReadOnly Property LeadDelegateQty_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeadDelegateQty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The getter is read again here, so the same fallback rules apply. For example, a model
          ' with LeadDelegateQty 0 and no user setting hides the field; the same model under Show
          ' displays 0.
          If LeadDelegateQty = 0 Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'DelegateQty
  Public ReadOnly Property DelegateQty As Integer Implements ILKEventDelegateViewModel.DelegateQty
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return 1
      End If

      Return LKEventDelegateModel.DelegateQty
    End Get
  End Property

  Public ReadOnly Property DelegateQty_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("DelegateQty", result) Then

        Return XperiosLanguage.GetLanguageString("DelegateQty", "Delegate Qty")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property DelegateQty_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DelegateQty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' DelegateQty follows the same rule: a quantity of 0 hides the field only when the user
          ' has given no visibility setting.
          If DelegateQty = 0 Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'DelegateType1Qty
  Public ReadOnly Property DelegateType1Qty As Integer Implements ILKEventDelegateViewModel.DelegateType1Qty
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return 1
      End If

      Return LKEventDelegateModel.DelegateType1Qty
    End Get
  End Property

  Public ReadOnly Property DelegateType1Qty_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("DelegateType1Qty", result) Then

        Return XperiosLanguage.GetLanguageString("DelegateType1Qty", "Delegate Type 1 Qty")

      End If

      Return result
    End Get

  End Property

  Public ReadOnly Property DelegateType1Qty_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DelegateType1Qty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' This check runs per delegate-type count, so each of the four type quantities is shown
          ' or hidden on its own zero test.
          If DelegateType1Qty = 0 Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'DelegateType2Qty
  Public ReadOnly Property DelegateType2Qty As Integer Implements ILKEventDelegateViewModel.DelegateType2Qty
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return 1
      End If

      Return LKEventDelegateModel.DelegateType2Qty
    End Get
  End Property

  Public ReadOnly Property DelegateType2Qty_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("DelegateType2Qty", result) Then

        Return XperiosLanguage.GetLanguageString("DelegateType2Qty", "Delegate Type 2 Qty")

      End If

      Return result
    End Get

  End Property

  Public ReadOnly Property DelegateType2Qty_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DelegateType2Qty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' This uses the same zero test on the type 2 count; a negative count passes the test and
          ' stays visible.
          If DelegateType2Qty = 0 Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'DelegateType3Qty
  Public ReadOnly Property DelegateType3Qty As Integer Implements ILKEventDelegateViewModel.DelegateType3Qty
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return 1
      End If

      Return LKEventDelegateModel.DelegateType3Qty
    End Get
  End Property

  Public ReadOnly Property DelegateType3Qty_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("DelegateType3Qty", result) Then

        Return XperiosLanguage.GetLanguageString("DelegateType3Qty", "Delegate Type 3 Qty")

      End If

      Return result
    End Get

  End Property

  Public ReadOnly Property DelegateType3Qty_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DelegateType3Qty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The type 3 count is hidden under Notspecified only when it equals 0 exactly.
          If DelegateType3Qty = 0 Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'DelegateType4Qty
  Public ReadOnly Property DelegateType4Qty As Integer Implements ILKEventDelegateViewModel.DelegateType4Qty
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return 1
      End If

      Return LKEventDelegateModel.DelegateType4Qty
    End Get
  End Property

  Public ReadOnly Property DelegateType4Qty_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("DelegateType4Qty", result) Then

        Return XperiosLanguage.GetLanguageString("DelegateType4Qty", "Delegate Type 4 Qty")

      End If

      Return result
    End Get

  End Property

  Public ReadOnly Property DelegateType4Qty_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DelegateType4Qty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The type 4 count follows the same rule; with no model it reads 1 and is shown.
          If DelegateType4Qty = 0 Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Remission
  Public ReadOnly Property Remission As Guid? Implements ILKEventDelegateViewModel.Remission
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        ' The fallback here is a GUID that has a value, not Nothing. Remission_Visible therefore
        ' sees HasValue True in design mode or with no model, and shows the field.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' At this point the model is known to be set; the value is copied out only when the model's
      ' Remission has one.
      If Not LKEventDelegateModel Is Nothing Then If LKEventDelegateModel.Remission.HasValue Then Return LKEventDelegateModel.Remission.Value

      ' An empty Remission on the model reaches this line and yields a Guid? without a value,
      ' which is what Remission_Visible tests.
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property Remission_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Remission", result) Then

        Return XperiosLanguage.GetLanguageString("Remission", "Remission")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property Remission_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When the user has no setting, the field is shown exactly when a remission GUID is
          ' present, whatever that GUID is.
          If Not Remission.HasValue Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Subsidy
  Public ReadOnly Property Subsidy As Guid? Implements ILKEventDelegateViewModel.Subsidy
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' Subsidy mirrors Remission: the model's value is returned if present, otherwise Nothing,
      ' and the no-model fallback still has a value.
      If Not LKEventDelegateModel Is Nothing Then If LKEventDelegateModel.Subsidy.HasValue Then Return LKEventDelegateModel.Subsidy.Value

      Return Nothing
    End Get
  End Property

  Public ReadOnly Property Subsidy_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Subsidy", result) Then

        Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property Subsidy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' HasValue is the only test. A model without a subsidy hides the field unless the user
          ' setting is Show.
          If Not Subsidy.HasValue Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'DiscountDsc
  Public ReadOnly Property DiscountDsc As String Implements ILKEventDelegateViewModel.DiscountDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        ' The text fallbacks name their own property in brackets, so a designer preview shows
        ' which binding each text comes from.
        Return "(DiscountDsc Value)"
      End If

      Return LKEventDelegateModel.DiscountDsc
    End Get
  End Property

  Public ReadOnly Property DiscountDsc_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("DiscountDsc", result) Then

        Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property DiscountDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiscountDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' An empty discount description hides its field when the user has no setting. The
          ' fallback text is never empty, so it is shown.
          If DiscountDsc = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Discount
  Public ReadOnly Property Discount As Decimal Implements ILKEventDelegateViewModel.Discount
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        ' The Decimal fallback is 1D, so Discount_Visible shows the field and Discount_Formatted
        ' has a non-zero amount to format.
        Return 1D
      End If

      Return LKEventDelegateModel.Discount
    End Get
  End Property

  Public ReadOnly Property Discount_Formatted As String
    Get
      Dim result As String = ""

      ' Formatting follows the same two-step pattern as labels. A user-supplied formatted string
      ' wins when UserGetFormattedValue returns True.
      If Not UserGetFormattedValue("Discount", result) Then
        ' The "c" specifier formats as currency in the current culture. For example, Discount 12.5
        ' under en-GB gives "£12.50", and under en-US gives "$12.50".
        Return String.Format("{0:c}", Discount)
      End If

      Return result
    End Get

  End Property

  Public ReadOnly Property Discount_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Discount", result) Then

        Return XperiosLanguage.GetLanguageString("Discount", "Discount")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property Discount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Discount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Only an exact zero hides the discount. A negative Discount is non-zero and stays
          ' visible under Notspecified.
          If Discount = 0 Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Narrative
  Public ReadOnly Property Narrative As String Implements ILKEventDelegateViewModel.Narrative
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return "(Narrative Value)"
      End If

      Return LKEventDelegateModel.Narrative
    End Get
  End Property

  Public ReadOnly Property Narrative_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Narrative", result) Then

        Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property Narrative_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Narrative")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The narrative is hidden only when it compares equal to "" and the user has given no
          ' visibility setting.
          If Narrative = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Reason
  Public ReadOnly Property Reason As String Implements ILKEventDelegateViewModel.Reason
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return "(Reason Value)"
      End If

      Return LKEventDelegateModel.Reason
    End Get
  End Property

  Public ReadOnly Property Reason_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Reason", result) Then

        Return XperiosLanguage.GetLanguageString("Reason", "Reason")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property Reason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Reason")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The reason text uses the same emptiness test as Narrative and DiscountDsc.
          If Reason = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'Experience
  Public ReadOnly Property Experience As String Implements ILKEventDelegateViewModel.Experience
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return "(Experience Value)"
      End If

      Return LKEventDelegateModel.Experience
    End Get
  End Property

  Public ReadOnly Property Experience_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("Experience", result) Then

        Return XperiosLanguage.GetLanguageString("Experience", "Experience")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property Experience_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Experience")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The experience text follows the same rule: it is hidden when empty and shown
          ' otherwise.
          If Experience = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'EventDsc
  Public ReadOnly Property EventDsc As String Implements ILKEventDelegateViewModel.EventDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return "(EventDsc Value)"
      End If

      Return LKEventDelegateModel.EventDsc
    End Get
  End Property

  Public ReadOnly Property EventDsc_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("EventDsc", result) Then

        Return XperiosLanguage.GetLanguageString("EventDsc", "Event")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property EventDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The event description is shown whenever it is non-empty and the user has given no
          ' visibility setting.
          If EventDsc = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'AcademicYear
  Public ReadOnly Property AcademicYear As Guid Implements ILKEventDelegateViewModel.AcademicYear
    Get
      ' AcademicYear is a non-nullable Guid, so unlike Remission and Subsidy the model's value is
      ' returned directly, with no HasValue branch.
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      Return LKEventDelegateModel.AcademicYear
    End Get
  End Property

  Public ReadOnly Property AcademicYear_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("AcademicYear", result) Then

        Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property AcademicYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' There is no value test for the academic year; it is shown unless the user setting
          ' hides it.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'ServiceTypeDsc
  Public ReadOnly Property ServiceTypeDsc As String Implements ILKEventDelegateViewModel.ServiceTypeDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        Return "(ServiceTypeDsc Value)"
      End If

      Return LKEventDelegateModel.ServiceTypeDsc
    End Get
  End Property

  Public ReadOnly Property ServiceTypeDsc_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("ServiceTypeDsc", result) Then

        Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceTypeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The service type description is hidden under Notspecified only when it is empty.
          If ServiceTypeDsc = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  'ServiceTypeCategory
  Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKEventDelegateViewModel.ServiceTypeCategory
    Get
      If Bootstrapper.IsDesignMode OrElse LKEventDelegateModel Is Nothing Then
        ' The Byte fallback 1 fits the property type without conversion.
        Return 1
      End If

      Return LKEventDelegateModel.ServiceTypeCategory
    End Get
  End Property

  Public ReadOnly Property ServiceTypeCategory_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc("ServiceTypeCategory", result) Then

        Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")

      End If

      Return result
    End Get
  End Property

  Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceTypeCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The category is always shown when the user has given no setting, even if it is 0,
          ' unlike the quantity fields.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The parameter ID shadows the class's ID property inside this function. An already-set model is
  ''' kept whatever ID is passed, so the proxy is asked only on the first call.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

    If LKEventDelegateModel Is Nothing Then
      ' A new EventDelegateProxy is created for each lookup, and the function awaits its reply
      ' context, which carries both the Success flag and the model.
      Dim ResultingContext As ServerLKModelReplyContext(Of LKEventDelegateModel) = Await New EventDelegateProxy().EventDelegateLookupItemAsync(ID)

      ' On failure the proxy's context is converted and passed back, and the model stays Nothing.
      ' Value getters then keep returning their fallbacks, and a later call will try the lookup
      ' again.
      If Not ResultingContext.Success Then Return ResultingContext.ToServerReplyContext

      ' Assigning through the property rather than LKBaseModel raises the PropertyChanged
      ' notification for LKEventDelegateModel.
      LKEventDelegateModel = ResultingContext.Model
    End If

    ' Both the already-loaded path and the successful-lookup path return a new ServerReplyContext,
    ' so the caller cannot tell from the result whether a lookup happened.
    Return New ServerReplyContext
  End Function

End Class
