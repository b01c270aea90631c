' Presents one payment vehicle record and its linked academic year to a bound UI, as a partial
' view model held by a PaymentVehicleViewModelCollection. Editable values are read from and
' written to ItemModel cast to PaymentVehicleModel. Each setter flags the model, the view model
' and, when attached, the owning collection as modified, then reports the old value through
' PropertyModified. Companion _Label, _ToolTip, _Visible and _Formatted properties first ask the
' user-override hooks and fall back to language strings or built-in rules. Lookup lists and the
' root view model come from the parent collection when one is present.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PaymentVehicleViewModel    
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Delegates to the owning collection, so every item in one collection shares the same root;
    ''' with no parent collection the null-conditional yields Nothing instead of throwing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
      Get

  Return ParentCollection?.RootViewModel

      End Get
    End Property

#Region "Constructors"
    ''' <summary>
    ''' All fields are assigned before the item is registered and before InitialiseViewModel runs,
    ''' so initialisation sees the parent, model and lookup already in place. Attach decides two
    ''' things: whether the item joins the collection's VmList now, and whether later setters flag
    ''' the collection as modified.
    ''' </summary>
    Sub New(ByVal ParentCollection As PaymentVehicleViewModelCollection, ByVal Attach As Boolean,
            ByVal ItemModel As IBaseModel,
            Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
            Optional ByVal ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        ' The null-conditional lets a Nothing collection give a Nothing parent view model rather
        ' than an exception.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        If Attach Then Me.ParentCollection.VmList.Add(Me)

        ' ItemTypeDsc is set before InitialiseViewModel so that call can already read it.
        Me.ItemTypeDsc = "PaymentVehicles"

        InitialiseViewModel()

    End Sub


#End Region

#Region "Lookup Collections"



    ''' <summary>
    ''' When a parent collection exists, its list is returned, so all sibling items share one
    ''' academic year lookup. The local backing field is read only when there is no parent
    ''' collection, so a value assigned here is only read back in that case.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Get

  If Me.ParentCollection IsNot Nothing Then

      Return Me.ParentCollection.AcademicYearLK

  End If


  Return Me.m_AcademicYearLK

End Get
Set(value As List(Of LKAcademicYearViewModel))

  ' The empty property name means ChangePropertyValue raises no change for the list itself. The
  ' explicit AcademicYear notification makes bindings that depend on the lookup refresh.
  If Me.ChangePropertyValue(Of List(Of LKAcademicYearViewModel))(Me.m_AcademicYearLK, value, "") Then

      'Dependant Lookups

      Call Me.RaisePropertyChanged("AcademicYear")

  End If

End Set
End Property

''' <summary>
''' Prefers the list supplied by GetAvailableLK and copies it into a new List. Otherwise it filters
''' AcademicYearLK for the AcademicYear field through FilterLookup. It returns Nothing only when
''' neither source has a list.
''' </summary>
Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
  Get

  Dim available = Me.GetAvailableLK(Of LKAcademicYearViewModel)

  If available IsNot Nothing Then

      Return available.ToList

  End If

  Return If(Me.AcademicYearLK Is Nothing, Nothing, Me.FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", Me.AcademicYearLK))

End Get
End Property


#End Region

#Region "Constructor Methods"
#End Region

#Region "Pull Through Model Properties"
#End Region

#Region " ItemModel Properties"

''' <summary>
''' Shared visibility rule for value fields: a user override of Hide or Show wins. With no override,
''' the field is hidden only in Display mode when its value is zero. For example, RemissionAmt = 0
''' is hidden in Display mode but shown in any other mode. The final Return False covers any enum
''' value not handled above.
''' </summary>
Public ReadOnly Property RemissionAmt_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("RemissionAmt")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          If Me.RemissionAmt = 0 Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' A non-empty user-defined tooltip wins. An empty one falls back to the language string keyed
''' "RemissionAmt_ToolTip", with the English text as the default.
''' </summary>
Public ReadOnly Property RemissionAmt_ToolTip As String
  Get
    Dim ttip As String = UserDefinedToolTip("RemissionAmt")
    If ttip = "" Then

      ttip = XperiosLanguage.GetLanguageString("RemissionAmt_ToolTip", "Enter Remission Amt")

    End If
    Return ttip
  End Get
End Property

''' <summary>
''' The MaxLength of 50 in the attribute describes the column width for the editor. The setter does
''' not enforce it.
''' </summary>
<VSEditor("tblPaymentVehicle", "SecurityKey", MaxLength:=50)>
Public Property SecurityKey As String
  Get
    ' Design mode returns a fixed placeholder so designers can render the field without a model.
    If IsDesignMode Then Return "(SecurityKey Value)"
    Return CType(ItemModel, PaymentVehicleModel)?.SecurityKey
  End Get
  Set(value As String)
    ' Nothing is ignored, so this setter cannot clear the key to Nothing. An empty string is still
    ' accepted.
    If value IsNot Nothing Then
      If ItemModel IsNot Nothing Then
        ' The old value is captured before ChangePropertyValue runs, so PropertyModified receives
        ' the value as it was before the write.
        Dim oldValue As System.String = CType(ItemModel, PaymentVehicleModel).SecurityKey
        If Me.ChangePropertyValue(CType(ItemModel, PaymentVehicleModel).SecurityKey, value, "SecurityKey") Then
          Call RaisePropertyChanged("SecurityKey")
        End If
        ' This step and the modified flags below run whether or not ChangePropertyValue reported a
        ' change. Assigning the same value still marks the model, the view model and, when
        ' attached, the collection as modified.
        CType(ItemModel, BaseModel).MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True

        Call Me.PropertyModified(Of System.String)("SecurityKey", oldValue, True)
      End If
    End If
  End Set
End Property

Public ReadOnly Property SecurityKey_Label As String
  Get
    Dim lbl As String = ""
    ' UserGetLabelDsc fills lbl by reference and returns True when a user label exists. Only when
    ' it returns False is the language string, with its English default, used.
    If Not UserGetLabelDsc("SecurityKey", lbl) Then
      lbl = XperiosLanguage.GetLanguageString("SecurityKey", "Security Key")
    End If
    Return lbl
  End Get
End Property

Public ReadOnly Property SecurityKey_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("SecurityKey")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          ' In VB a Nothing string compares equal to "", so a Nothing key is hidden in Display
          ' mode just like an empty one.
          If Me.SecurityKey = "" Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property SecurityKey_ToolTip As String
  Get
    Dim ttip As String = UserDefinedToolTip("SecurityKey")
    If ttip = "" Then

      ttip = XperiosLanguage.GetLanguageString("SecurityKey_ToolTip", "Enter Security Key")

    End If
    Return ttip
  End Get
End Property

Public ReadOnly Property SiblingDiscount_Formatted As String
  Get
    Dim txt As String = ""
    If Not UserGetFormattedValue("SiblingDiscount", txt) Then
      ' Without a user-formatted value, the amount uses the "c" currency format of the current
      ' culture. For example, 12.5 gives the culture's currency symbol with two decimals.
      txt = String.Format("{0:c}", Me.SiblingDiscount)
    End If
    Return txt
  End Get
End Property

<VSEditor("tblPaymentVehicle", "SiblingDiscount")>
Public Property SiblingDiscount As System.Decimal
  Get
    ' Design mode returns 1 so currency formatting can be previewed.
    If IsDesignMode Then Return CDec("1")
    Return CType(ItemModel, PaymentVehicleModel)?.SiblingDiscount
  End Get
  Set(value As System.Decimal)
    ' Decimal cannot be Nothing, so unlike the string setters only a missing ItemModel blocks the
    ' write.
    If ItemModel IsNot Nothing Then
      Dim oldValue As System.Decimal = CType(ItemModel, PaymentVehicleModel).SiblingDiscount
      If Me.ChangePropertyValue(CType(ItemModel, PaymentVehicleModel).SiblingDiscount, value, "SiblingDiscount") Then
        Call RaisePropertyChanged("SiblingDiscount")
        ' The formatted text is derived from this value, so its binding is notified alongside it.
        Call RaisePropertyChanged("SiblingDiscount_Formatted")
      End If
      CType(ItemModel, BaseModel).MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True

      Call Me.PropertyModified(Of System.Decimal)("SiblingDiscount", oldValue, True)
    End If
  End Set
End Property

Public ReadOnly Property SiblingDiscount_Label As String
  Get
    Dim lbl As String = ""
    If Not UserGetLabelDsc("SiblingDiscount", lbl) Then
      lbl = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
    End If
    Return lbl
  End Get
End Property

Public ReadOnly Property SiblingDiscount_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("SiblingDiscount")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          If Me.SiblingDiscount = 0 Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property SiblingDiscount_ToolTip As String
  Get
    Dim ttip As String = UserDefinedToolTip("SiblingDiscount")
    If ttip = "" Then

      ttip = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")

    End If
    Return ttip
  End Get
End Property

Public ReadOnly Property Status_Formatted As String
  Get
    Dim txt As String = ""
    If Not UserGetFormattedValue("Status", txt) Then


      ' Without a user override, the single-letter status code is mapped straight to a fixed
      ' English name and returned early, so txt is only used for the override path. For example,
      ' "Y" gives "Confirmed", and any unlisted code or Nothing gives "".
      Select Case Me.Status

        Case "F" : Return "Failed"
        Case "S" : Return "Persist Provider Data"
        Case "X" : Return "Created"
        Case "Y" : Return "Confirmed"
        Case "Z" : Return "Successful"

        Case Else : Return ""

      End Select


    End If
    Return txt
  End Get
End Property

''' <summary>
''' MaxLength 1 matches the single-letter codes translated in Status_Formatted.
''' </summary>
<VSEditor("tblPaymentVehicle", "Status", MaxLength:=1)>
Public Property Status As System.String
  Get
    If IsDesignMode Then Return "F"
    Return CType(ItemModel, PaymentVehicleModel)?.Status
  End Get
  Set(value As System.String)
    If value IsNot Nothing Then
      If ItemModel IsNot Nothing Then
        Dim oldValue As System.String = CType(ItemModel, PaymentVehicleModel).Status
        If Me.ChangePropertyValue(CType(ItemModel, PaymentVehicleModel).Status, value, "Status") Then
          Call RaisePropertyChanged("Status")
          ' Status_Formatted is derived from the code, so it is refreshed together with Status.
          Call RaisePropertyChanged("Status_Formatted")
        End If
        CType(ItemModel, BaseModel).MarkAsModified()
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True

        Call Me.PropertyModified(Of System.String)("Status", oldValue, True)
      End If
    End If
  End Set
End Property

Public ReadOnly Property Status_Label As String
  Get
    Dim lbl As String = ""
    If Not UserGetLabelDsc("Status", lbl) Then
      lbl = XperiosLanguage.GetLanguageString("Status", "Status")
    End If
    Return lbl
  End Get
End Property

Public ReadOnly Property Status_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Status")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          If Me.Status = "" Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' Visibility for the individual status choices, keyed by status name; this one corresponds to code
''' "F". With no user override each choice is shown regardless of view mode or current value.
''' </summary>
Public ReadOnly Property Status_Failed_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Status_Failed")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        Return True
    End Select
    Return False
  End Get
End Property

''' <summary>
''' Corresponds to code "S" in Status_Formatted and follows the same default-visible rule.
''' </summary>
Public ReadOnly Property Status_PersistProviderData_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Status_PersistProviderData")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        Return True
    End Select
    Return False
  End Get
End Property

''' <summary>
''' Corresponds to code "X".
''' </summary>
Public ReadOnly Property Status_Created_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Status_Created")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        Return True
    End Select
    Return False
  End Get
End Property

''' <summary>
''' Corresponds to code "Y".
''' </summary>
Public ReadOnly Property Status_Confirmed_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Status_Confirmed")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        Return True
    End Select
    Return False
  End Get
End Property

''' <summary>
''' Corresponds to code "Z".
''' </summary>
Public ReadOnly Property Status_Successful_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Status_Successful")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        Return True
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property Status_ToolTip As String
  Get
    Dim ttip As String = UserDefinedToolTip("Status")
    If ttip = "" Then

      ttip = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")

    End If
    Return ttip
  End Get
End Property

Public ReadOnly Property SubsidyAmt_Formatted As String
  Get
    Dim txt As String = ""
    If Not UserGetFormattedValue("SubsidyAmt", txt) Then
      ' This follows the same currency formatting as SiblingDiscount_Formatted, using the current
      ' culture.
      txt = String.Format("{0:c}", Me.SubsidyAmt)
    End If
    Return txt
  End Get
End Property

<VSEditor("tblPaymentVehicle", "SubsidyAmt")>
Public Property SubsidyAmt As System.Decimal
  Get
    If IsDesignMode Then Return CDec("1")
    Return CType(ItemModel, PaymentVehicleModel)?.SubsidyAmt
  End Get
  Set(value As System.Decimal)
    ' The pattern is the same as the other decimal setters: capture the old value, write through
    ' ChangePropertyValue, then flag modified state unconditionally and report it.
    If ItemModel IsNot Nothing Then
      Dim oldValue As System.Decimal = CType(ItemModel, PaymentVehicleModel).SubsidyAmt
      If Me.ChangePropertyValue(CType(ItemModel, PaymentVehicleModel).SubsidyAmt, value, "SubsidyAmt") Then
        Call RaisePropertyChanged("SubsidyAmt")
        Call RaisePropertyChanged("SubsidyAmt_Formatted")
      End If
      CType(ItemModel, BaseModel).MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True

      Call Me.PropertyModified(Of System.Decimal)("SubsidyAmt", oldValue, True)
    End If
  End Set
End Property

Public ReadOnly Property SubsidyAmt_Label As String
  Get
    Dim lbl As String = ""
    If Not UserGetLabelDsc("SubsidyAmt", lbl) Then
      lbl = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
    End If
    Return lbl
  End Get
End Property

Public ReadOnly Property SubsidyAmt_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("SubsidyAmt")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          ' A zero subsidy is hidden only in Display mode. In edit modes it stays visible so it
          ' can be entered.
          If Me.SubsidyAmt = 0 Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property SubsidyAmt_ToolTip As String
  Get
    Dim ttip As String = UserDefinedToolTip("SubsidyAmt")
    If ttip = "" Then

      ttip = XperiosLanguage.GetLanguageString("SubsidyAmt_ToolTip", "Enter Subsidy Amt")

    End If
    Return ttip
  End Get
End Property

Public ReadOnly Property VATValue_Formatted As String
  Get
    Dim txt As String = ""
    If Not UserGetFormattedValue("VATValue", txt) Then
      txt = String.Format("{0:c}", Me.VATValue)
    End If
    Return txt
  End Get
End Property

<VSEditor("tblPaymentVehicle", "VATValue")>
Public Property VATValue As System.Decimal
  Get
    If IsDesignMode Then Return CDec("1")
    Return CType(ItemModel, PaymentVehicleModel)?.VATValue
  End Get
  Set(value As System.Decimal)
    ' The write and modified-state steps follow the SiblingDiscount setter. The formatted
    ' companion is refreshed only when ChangePropertyValue reports a change.
    If ItemModel IsNot Nothing Then
      Dim oldValue As System.Decimal = CType(ItemModel, PaymentVehicleModel).VATValue
      If Me.ChangePropertyValue(CType(ItemModel, PaymentVehicleModel).VATValue, value, "VATValue") Then
        Call RaisePropertyChanged("VATValue")
        Call RaisePropertyChanged("VATValue_Formatted")
      End If
      CType(ItemModel, BaseModel).MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True

      Call Me.PropertyModified(Of System.Decimal)("VATValue", oldValue, True)
    End If
  End Set
End Property

Public ReadOnly Property VATValue_Label As String
  Get
    Dim lbl As String = ""
    If Not UserGetLabelDsc("VATValue", lbl) Then
      ' The fallback label is the unspaced key text "VATValue", unlike the spaced defaults of the
      ' other fields.
      lbl = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
    End If
    Return lbl
  End Get
End Property

Public ReadOnly Property VATValue_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("VATValue")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          If Me.VATValue = 0 Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property VATValue_ToolTip As String
  Get
    Dim ttip As String = UserDefinedToolTip("VATValue")
    If ttip = "" Then

      ttip = XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")

    End If
    Return ttip
  End Get
End Property

#End Region

#Region "Child Models"

#End Region

#Region "Hosted ViewModels"

#End Region

#Region "LK Properties"

#Region "LK Properties: AcademicYear"

''' <summary>
''' These read-only values are pulled through from the linked academic year lookup entry. Each
''' returns Nothing or its default via the null-conditional when no entry is linked, and none can be
''' edited from this view model.
''' </summary>
<VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
Public ReadOnly Property AcademicYear_AcademicYearDsc As String
  Get
    If IsDesignMode Then Return "(AcademicYearDsc Value)"
    Return Me.AcademicYear_AcademicYearLK?.AcademicYearDsc
  End Get
End Property

Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
  Get
    Dim lbl As String = ""
    If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", lbl) Then
      lbl = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
    End If
    Return lbl
  End Get
End Property

Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          ' A missing academic year yields Nothing, which compares equal to "". The description is
          ' therefore hidden in Display mode when no year is linked.
          If Me.AcademicYear_AcademicYearDsc = "" Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property



<VSEditor("tblAcademicYear", "AcademicYearNo")>
Public ReadOnly Property AcademicYear_AcademicYearNo As System.Int32
  Get
    If IsDesignMode Then Return CInt("1")
    ' The null-conditional produces a nullable Int32 that is returned as a plain Int32.
    Return Me.AcademicYear_AcademicYearLK?.AcademicYearNo
  End Get
End Property

Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
  Get
    Dim lbl As String = ""
    If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", lbl) Then
      lbl = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
    End If
    Return lbl
  End Get
End Property

Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          ' Zero, including the case where no academic year is linked, hides the number in Display
          ' mode.
          If Me.AcademicYear_AcademicYearNo = 0 Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

<VSEditor("tblAcademicYear", "DefaultFirstSession")>
Public ReadOnly Property AcademicYear_DefaultFirstSession As System.DateTime
  Get
    If IsDesignMode Then Return CDate("01-Jan-2000")
    Return Me.AcademicYear_AcademicYearLK?.DefaultFirstSession
  End Get
End Property

Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
  Get
    Dim txt As String = ""
    If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", txt) Then
      ' The date is formatted with the current UI culture as a two-digit day, an abbreviated month
      ' name and a two-digit year, separated by hyphens. The month abbreviation therefore follows
      ' the UI language.
      txt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_DefaultFirstSession)
    End If
    Return txt
  End Get
End Property

Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
  Get
    Dim lbl As String = ""
    If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", lbl) Then
      lbl = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
    End If
    Return lbl
  End Get
End Property

Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          ' Comparing a DateTime with Nothing tests for DateTime.MinValue, the default value. An
          ' unset date is hidden in Display mode.
          If Me.AcademicYear_DefaultFirstSession = Nothing Then
            Return False
          Else
            Return True
          End If
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

<VSEditor("tblAcademicYear", "DefaultSessions")>
Public ReadOnly Property AcademicYear_DefaultSessions As System.Byte
  Get
    If IsDesignMode Then Return CByte("1")
    Return Me.AcademicYear_AcademicYearLK?.DefaultSessions
  End Get
End Property


Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
  Get
    Dim lbl As String = ""
    If Not UserGetLabelDsc("AcademicYear_DefaultSessions", lbl) Then
      lbl = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
    End If
    Return lbl
  End Get
End Property

''' <summary>
''' Both branches return True, so with no override the session count is always shown, even when
''' zero. This differs from the numeric value fields above.
''' </summary>
Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          Return True 'ALWAYS TRUE
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property


<VSEditor("tblAcademicYear", "OpenSchedule")>
Public ReadOnly Property AcademicYear_OpenSchedule As System.Boolean
  Get
    ' The design-mode value is parsed from the string "false".
    If IsDesignMode Then Return CBool("false")
    Return Me.AcademicYear_AcademicYearLK?.OpenSchedule
  End Get
End Property

Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
  Get
    Dim lbl As String = ""
    If Not UserGetLabelDsc("AcademicYear_OpenSchedule", lbl) Then
      lbl = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
    End If
    Return lbl
  End Get
End Property

''' <summary>
''' Boolean flags stay visible with no override, so a False value is displayed rather than hidden.
''' </summary>
Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          Return True 'ALWAYS TRUE
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

<VSEditor("tblAcademicYear", "OpenProgression")>
Public ReadOnly Property AcademicYear_OpenProgression As System.Boolean
  Get
    If IsDesignMode Then Return CBool("false")
    Return Me.AcademicYear_AcademicYearLK?.OpenProgression
  End Get
End Property

Public ReadOnly Property AcademicYear_OpenProgression_Label As String
  Get
    Dim lbl As String = ""
    If Not UserGetLabelDsc("AcademicYear_OpenProgression", lbl) Then
      lbl = XperiosLanguage.GetLanguageString("OpenProgression", "Open Pupil Progression")
    End If
    Return lbl
  End Get
End Property

''' <summary>
''' The same always-visible default applies as for OpenSchedule.
''' </summary>
Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          Return True 'ALWAYS TRUE
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' The label and visibility are resolved under the "AcademicYear_Archive" key, following the same
''' override-then-language rule.
''' </summary>
Public ReadOnly Property AcademicYear_Archive_Label As String
  Get
    Dim lbl As String = ""
    If Not UserGetLabelDsc("AcademicYear_Archive", lbl) Then
      lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
    End If
    Return lbl
  End Get
End Property

Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("AcademicYear_Archive")
      Case CheckVisibilityEnum.Hide : Return False
      Case CheckVisibilityEnum.Show : Return True
      Case CheckVisibilityEnum.Notspecified
        If Me.ViewMode = ViewModeEnum.Display Then
          Return True 'ALWAYS TRUE
        Else
          Return True
        End If
    End Select
    Return False
  End Get
End Property

''' <summary>
''' This value is nullable, so an academic year without the date, or no linked year, returns
''' Nothing. Design mode still supplies a fixed date.
''' </summary>
<VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As System.DateTime?
  Get
    If IsDesignMode Then Return CDate("01-Jan-2000")
    Return Me.AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
  End Get
End Property

Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
  Get
    Dim txt As String = ""
    If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", txt) Then
      ' With no value the text stays "" rather than formatting an empty date, so nothing is
      ' displayed. When a value is present, it uses the same UI-culture day-month-year pattern as
      ' DefaultFirstSession.
      If Me.AcademicYear_OpenOrganisationInvoicing.HasValue Then
        txt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenOrganisationInvoicing)
      End If
    End If
    Return txt
  End Get
End Property


#End Region

#End Region

#Region "Standard Commands"

#End Region

#Region "Server Commands"

#End Region

End Class
