Imports Tortenix.Xperios.Models
Partial Public Class AuditionApplicantViewModel
  Inherits PupilActivityViewModel
#Region " Properties "

#Region " Reason "
  ''' <summary>
  ''' Each field below has the same shape: a value read from ItemModel or
  ''' LKAuditionApplicantViewModel and written only to ItemModel, plus a label and a tooltip that
  ''' prefer user-defined text over the language string.
  ''' </summary>
  Public Overrides ReadOnly Property Reason_Label As String
    Get
      Dim retVal As String = ""
      ' UserGetLabelDsc fills retVal by reference and returns True when a user-defined label
      ' exists; only when it returns False is the label taken from XperiosLanguage under the
      ' field's key.
      If Not UserGetLabelDsc("Reason", retVal) Then retVal = XperiosLanguage.GetLanguageString("Reason", "Reason")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property Reason_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("Reason")
      ' In Visual Basic, comparing a string with "" is also True for Nothing, so a missing user
      ' tooltip and an empty one both fall back to the language string.
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("Reason_ToolTip", "Enter Reason")
      Return retVal
    End Get
  End Property
#End Region
#Region " Remission "
  Public Overrides Property Remission As Nullable(Of Guid)
    Get
      ' Reads go in a fixed order: design-time sample first, then ItemModel, then
      ' LKAuditionApplicantViewModel, and Nothing when neither model is present. Every property
      ' below follows the same order.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          ' An unset Remission comes back as Nothing, not as a Guid value, so callers must check
          ' HasValue before using it.
          If ItemModel.Remission.HasValue Then
            Return ItemModel.Remission
          Else
            Return Nothing
          End If
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Nullable(Of Guid))("Remission")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Nullable(Of Guid))
      ' Without an ItemModel the assignment is dropped silently, even when reads are being served
      ' from LKAuditionApplicantViewModel, so in that state every property here is effectively
      ' read-only.
      If ItemModel IsNot Nothing Then
        ' The prior value is read before ChangePropertyValue writes the new one, so
        ' PropertyModified receives what the field held before this assignment rather than the
        ' value just set.
        Dim oldValue As Nullable(Of Guid) = ItemModel.Remission
        If ChangePropertyValue(ItemModel.Remission, value, "Remission") Then
          ' The dependent names are raised only when the value really changed. Controls bound to
          ' Remission_Visible and Remission_RemissionLK refresh together with the value itself.
          RaisePropertyChanged("Remission")
          RaisePropertyChanged("Remission_Visible")
          RaisePropertyChanged("Remission_RemissionLK")
        End If
        ' This bookkeeping runs whether or not ChangePropertyValue reported a change. Assigning
        ' the value the field already holds still marks the item, and its collection if attached,
        ' as modified, and still records a PropertyModified entry.
        ItemModel.MarkAsModified()
        ' The parent collection is flagged only while this item is attached to it; a detached item
        ' marks only itself and its ItemModel.
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Remission", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Remission_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("Remission", retVal) Then retVal = XperiosLanguage.GetLanguageString("Remission", "Remission")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property Remission_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("Remission")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
      Return retVal
    End Get
  End Property
#End Region
#Region " RemissionAmt "
  Public Overrides Property RemissionAmt As Decimal
    Get
      ' Design mode returns a fixed sample so the designer can render the field without loaded
      ' data; it never reaches ItemModel.
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.RemissionAmt
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("RemissionAmt")
        Else
          ' With no model at all the amount reads as 0, which bound controls cannot tell apart
          ' from a stored zero amount.
          Return 0
        End If
      End If
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Decimal = ItemModel.RemissionAmt
        ' RemissionAmt_Formatted is raised alongside the value so any formatted display of the
        ' amount refreshes with it.
        If ChangePropertyValue(ItemModel.RemissionAmt, value, "RemissionAmt") Then
          RaisePropertyChanged("RemissionAmt")
          RaisePropertyChanged("RemissionAmt_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("RemissionAmt", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property RemissionAmt_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("RemissionAmt", retVal) Then retVal = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property RemissionAmt_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("RemissionAmt")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("RemissionAmt_ToolTip", "Enter Remission Amt")
      Return retVal
    End Get
  End Property
#End Region
#Region " SiblingDiscount "
  Public Overrides Property SiblingDiscount As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SiblingDiscount
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("SiblingDiscount")
        Else
          Return 0
        End If
      End If
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Decimal = ItemModel.SiblingDiscount
        ' SiblingDiscount is a Decimal amount kept separately from SiblingDiscountType and
        ' SiblingDiscountValue; each of the three is set, flagged and audited on its own.
        If ChangePropertyValue(ItemModel.SiblingDiscount, value, "SiblingDiscount") Then
          RaisePropertyChanged("SiblingDiscount")
          RaisePropertyChanged("SiblingDiscount_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("SiblingDiscount", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property SiblingDiscount_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("SiblingDiscount", retVal) Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property SiblingDiscount_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("SiblingDiscount")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
      Return retVal
    End Get
  End Property
#End Region
#Region " SiblingDiscountType "
  Public Overrides Property SiblingDiscountType As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SiblingDiscountType Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SiblingDiscountType
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of String)("SiblingDiscountType")
        Else
          ' With no model present this reads as Nothing, although the setter never stores Nothing
          ' through this property, so readers must still allow for it.
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' A Nothing value is ignored outright: the field keeps its text, no change notice is raised
      ' and nothing is marked modified. Status and Tags behave the same way, whereas the Guid
      ' setters accept Nothing and store it.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldValue As String = ItemModel.SiblingDiscountType
        If ChangePropertyValue(ItemModel.SiblingDiscountType, value, "SiblingDiscountType") Then
          RaisePropertyChanged("SiblingDiscountType")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("SiblingDiscountType", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property SiblingDiscountType_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("SiblingDiscountType", retVal) Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property SiblingDiscountType_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("SiblingDiscountType")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "Enter Sibling Discount Type")
      Return retVal
    End Get
  End Property
#End Region
#Region " SiblingDiscountValue "
  ''' <summary>
  ''' SiblingDiscountValue is a Single, unlike the Decimal amount fields, so it carries binary
  ''' floating-point rounding; for example 0.1 is held as about 0.100000001.
  ''' </summary>
  Public Overrides Property SiblingDiscountValue As Single
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' Whatever Single the model holds is returned unchanged; no rounding to a fixed number of
        ' decimals happens here.
        If ItemModel IsNot Nothing Then
          Return ItemModel.SiblingDiscountValue
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Single)("SiblingDiscountValue")
        Else
          Return 0
        End If
      End If
    End Get
    Set(value As Single)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Single = ItemModel.SiblingDiscountValue
        If ChangePropertyValue(ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue") Then
          RaisePropertyChanged("SiblingDiscountValue")
          RaisePropertyChanged("SiblingDiscountValue_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("SiblingDiscountValue", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("SiblingDiscountValue", retVal) Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("SiblingDiscountValue")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SiblingDiscountValue_ToolTip", "Enter Sibling Discount Value")
      Return retVal
    End Get
  End Property
#End Region
#Region " Status "
  Public Overrides Property Status As String
    Get
      ' Design mode shows a fixed status so the designer has text to render; it is not read from
      ' any model.
      If Bootstrapper.IsDesignMode Then
        Return "A"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Status
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of String)("Status")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldValue As String = ItemModel.Status
        If ChangePropertyValue(ItemModel.Status, value, "Status") Then
          RaisePropertyChanged("Status")
          ' Status_Formatted is raised with Status so the formatted display follows the stored
          ' value.
          RaisePropertyChanged("Status_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Status", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Status_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("Status", retVal) Then retVal = XperiosLanguage.GetLanguageString("Status", "Status")
      Return retVal
    End Get
  End Property
  ''' <summary>
  ''' Only an explicit Hide removes this status option; Notspecified leaves it shown, so options are
  ''' visible by default. Any enum value not listed falls through to Case Else and hides the option.
  ''' </summary>
  Public ReadOnly Property Status_Active_Visible As Boolean
    Get
      Dim visibility = UserCodeCheckVisibility("Status_Active")
      Select Case visibility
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
  ''' <summary>
  ''' Same rule as Status_Active_Visible: shown unless user code returns Hide or an unlisted value.
  ''' </summary>
  Public ReadOnly Property Status_Cancelled_Visible As Boolean
    Get
      Dim visibility = UserCodeCheckVisibility("Status_Cancelled")
      Select Case visibility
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
  ''' <summary>
  ''' Each status option is checked under its own key, so user code can hide one option without
  ''' affecting the others.
  ''' </summary>
  Public ReadOnly Property Status_TransferEvent_Visible As Boolean
    Get
      Dim visibility = UserCodeCheckVisibility("Status_TransferEvent")
      Select Case visibility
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
  Public ReadOnly Property Status_TransferGroup_Visible As Boolean
    Get
      Dim visibility = UserCodeCheckVisibility("Status_TransferGroup")
      Select Case visibility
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
  Public ReadOnly Property Status_Invited_Visible As Boolean
    Get
      Dim visibility = UserCodeCheckVisibility("Status_Invited")
      Select Case visibility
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
  Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
    Get
      Dim visibility = UserCodeCheckVisibility("Status_ModificationRequested")
      Select Case visibility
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
  Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
    Get
      Dim visibility = UserCodeCheckVisibility("Status_RequestedCancellation")
      Select Case visibility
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
  Public ReadOnly Property Status_TransferStudy_Visible As Boolean
    Get
      Dim visibility = UserCodeCheckVisibility("Status_TransferStudy")
      Select Case visibility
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
  Public Overrides ReadOnly Property Status_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("Status")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
      Return retVal
    End Get
  End Property
#End Region
#Region " Subsidy "
  Public Overrides Property Subsidy As Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design-time sample only, like Remission; the real value comes from ItemModel or the
        ' lookup model.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.Subsidy.HasValue Then
            Return ItemModel.Subsidy
          Else
            Return Nothing
          End If
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Nullable(Of Guid))("Subsidy")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Nullable(Of Guid))
      If ItemModel IsNot Nothing Then
        Dim oldValue As Nullable(Of Guid) = ItemModel.Subsidy
        ' Same notices as Remission: the value, its visibility and its lookup are refreshed only
        ' on an actual change.
        If ChangePropertyValue(ItemModel.Subsidy, value, "Subsidy") Then
          RaisePropertyChanged("Subsidy")
          RaisePropertyChanged("Subsidy_Visible")
          RaisePropertyChanged("Subsidy_SubsidyLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Subsidy", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Subsidy_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("Subsidy", retVal) Then retVal = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property Subsidy_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("Subsidy")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
      Return retVal
    End Get
  End Property
#End Region
#Region " SubsidyAmt "
  Public Overrides Property SubsidyAmt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SubsidyAmt
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("SubsidyAmt")
        Else
          Return 0
        End If
      End If
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Decimal = ItemModel.SubsidyAmt
        If ChangePropertyValue(ItemModel.SubsidyAmt, value, "SubsidyAmt") Then
          RaisePropertyChanged("SubsidyAmt")
          RaisePropertyChanged("SubsidyAmt_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("SubsidyAmt", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property SubsidyAmt_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("SubsidyAmt", retVal) Then retVal = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property SubsidyAmt_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("SubsidyAmt")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SubsidyAmt_ToolTip", "Enter Subsidy Amt")
      Return retVal
    End Get
  End Property
#End Region
#Region " Tags "
  Public Overrides Property Tags As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Tags Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Tags
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of String)("Tags")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Tags cannot be cleared to Nothing through this setter; assigning "" passes the guard and
      ' is stored like any other text.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldValue As String = ItemModel.Tags
        If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then
          RaisePropertyChanged("Tags")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Tags", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Tags_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("Tags", retVal) Then retVal = XperiosLanguage.GetLanguageString("Tags", "Tags")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property Tags_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("Tags")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
      Return retVal
    End Get
  End Property
#End Region
#Region " VATCode "
  Public Overrides Property VATCode As Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.VATCode.HasValue Then
            Return ItemModel.VATCode
          Else
            Return Nothing
          End If
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Nullable(Of Guid))("VATCode")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Nullable(Of Guid))
      If ItemModel IsNot Nothing Then
        Dim oldValue As Nullable(Of Guid) = ItemModel.VATCode
        ' Same notices as Remission: VATCode, VATCode_Visible and VATCode_VATCodeLK refresh only
        ' on an actual change.
        If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
          RaisePropertyChanged("VATCode")
          RaisePropertyChanged("VATCode_Visible")
          RaisePropertyChanged("VATCode_VATCodeLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("VATCode", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property VATCode_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("VATCode", retVal) Then retVal = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property VATCode_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("VATCode")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
      Return retVal
    End Get
  End Property
#End Region
#Region " VATRate "
  ''' <summary>
  ''' VATRate is also a Single, with the same rounding behaviour as SiblingDiscountValue, while the
  ''' amounts it may be combined with are Decimal.
  ''' </summary>
  Public Overrides Property VATRate As Single
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.VATRate
        ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
          Return LKAuditionApplicantViewModel.GetValue(Of Single)("VATRate")
        Else
          ' With no model at all the rate reads as 0, indistinguishable from a stored zero rate.
          Return 0
        End If
      End If
    End Get
    Set(value As Single)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Single = ItemModel.VATRate
        If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
          RaisePropertyChanged("VATRate")
          RaisePropertyChanged("VATRate_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("VATRate", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property VATRate_Label As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("VATRate", retVal) Then retVal = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
      Return retVal
    End Get
  End Property
  Public Overrides ReadOnly Property VATRate_ToolTip As String
    Get
      Dim retVal As String = UserDefinedToolTip("VATRate")
      If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
      Return retVal
    End Get
  End Property
#End Region
#End Region
End Class
