' Exposes a hire record's fields to a bound view. Each data property reads from a fixed sample in
' design mode, then from the HireModel behind ItemModel, and only when there is no item model from
' LKHireViewModel by a string key. Setters write only through ItemModel using ChangePropertyValue.
' They raise change notifications for the property and its dependent display properties, flag the
' model, the view model and (when attached) the parent collection as modified, and finally report
' the old value to PropertyModified. The Label, ToolTip and Visible companions ask the
' user-defined hooks (UserGetLabelDsc, UserDefinedToolTip, UserCodeCheckVisibility) first, and
' fall back to language strings or to default visibility.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Decides whether the ResourceType field is shown. A user-code rule from
    ''' UserCodeCheckVisibility wins outright, and the view mode decides only when that rule reports
    ''' Notspecified. Any other result hides the field.
    ''' </summary>
    Public ReadOnly Property ResourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            ' In Create mode the field stays hidden until ResourceType holds a
                            ' value. For example, a new hire with ResourceType Nothing returns
                            ' False, and once a resource type is assigned it returns True. Every
                            ' other mode shows the field.
                            If ResourceType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip takes precedence. Only an empty result falls back to the language
    ''' string keyed "ResourceType_ToolTip", with the English prompt as the default. In VB a
    ''' comparison with "" is also True for Nothing, so a missing override falls back too.
    ''' </summary>
    Public ReadOnly Property ResourceType_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("ResourceType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ResourceType_ToolTip", "Enter Resource Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads from three sources in order: a sample in design mode, the HireModel behind ItemModel,
    ''' then LKHireViewModel under the key "ServiceType". If none of them applies, the getter ends
    ''' without a Return and yields the type's default value.
    ''' </summary>
    Public Overrides Property ServiceType As Guid
        Get
#Disable Warning BC42016 ' Conversion from 'Nullable(Of Guid)' to 'Guid' is not allowed.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Once ItemModel exists it is the only source, and LKHireViewModel is consulted only
            ' when there is no item model.
            If ItemModel IsNot Nothing Then Return DirectCast(Me.ItemModel, HireModel).ServiceType
            ' The key string must match the name LKHireViewModel stores the value under, so
            ' renaming the property means changing this literal as well.
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Guid)("ServiceType")
#Enable Warning BC42016 ' Conversion from 'Nullable(Of Guid)' to 'Guid' is not allowed.
        End Get
        Set(value As Guid)
            ' Without an ItemModel the assignment is dropped silently; LKHireViewModel is only
            ' ever read, never written, here.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue writes, so PropertyModified below receives
                ' the prior value and not the new one.
                Dim oldValue As Guid = DirectCast(Me.ItemModel, HireModel).ServiceType
                ' ChangePropertyValue writes into the model's field and reports whether the value
                ' differed. Only the notifications depend on that result; the modified flags below
                ' do not.
                Dim hasChanged As Boolean = ChangePropertyValue(DirectCast(Me.ItemModel, HireModel).ServiceType, New Guid?(value), NameOf(Me.ServiceType))
                If hasChanged Then
                    Me.RaisePropertyChanged(NameOf(Me.ServiceType))
                    ' The lookup companion ServiceType_ServiceTypeLK is also notified, so a
                    ' binding on it re-reads after the key changes.
                    Me.RaisePropertyChanged(NameOf(Me.ServiceType_ServiceTypeLK))
                End If
                ' Runs whether or not hasChanged is True. Assigning the same value still marks the
                ' model, the view model and, when attached, the parent collection as modified.
                Me.ItemModel.MarkAsModified()
                ' ParentCollection is touched only while this view model is attached to it.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Last step, so any handler already sees the new value in the model and every
                ' modified flag set. It receives the property name, the captured old value and
                ' True.
                Me.PropertyModified(NameOf(Me.ServiceType), oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the first say. When it returns False the label comes from the language
    ''' string "ServiceType" with "Service Type" as the default; otherwise the text it left in
    ''' result is returned.
    ''' </summary>
    Public Overrides ReadOnly Property ServiceType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(Me.ServiceType), result) = False Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Unlike ResourceType_Visible, Notspecified shows this field in every view mode because the
    ''' inner Select has only a Case Else. Hide and any unrecognised result hide it.
    ''' </summary>
    Public Overrides ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property ServiceType_ToolTip As String
        Get
            ' Same fallback as the other tooltips, keyed "ServiceType_ToolTip".
            Dim result = UserDefinedToolTip("ServiceType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same three-source read as ServiceType. Design mode shows 1 as a sample amount, and with
    ''' neither ItemModel nor LKHireViewModel the getter yields 0.
    ''' </summary>
    Public Overrides Property SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return DirectCast(Me.ItemModel, HireModel).SiblingDiscount
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Decimal)("SiblingDiscount")
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = DirectCast(Me.ItemModel, HireModel).SiblingDiscount
                ' The model holds a plain Decimal here, so, unlike ServiceType, the value is
                ' passed without wrapping.
                Dim hasChanged As Boolean = ChangePropertyValue(DirectCast(Me.ItemModel, HireModel).SiblingDiscount, value, NameOf(Me.SiblingDiscount))
                If hasChanged Then
                    Me.RaisePropertyChanged(NameOf(Me.SiblingDiscount))
                    ' SiblingDiscount_Formatted is re-raised so its bound display refreshes along
                    ' with the raw amount.
                    Me.RaisePropertyChanged(NameOf(Me.SiblingDiscount_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.SiblingDiscount), oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim result As String = ""
            ' Falls back to the language string "SiblingDiscount" only when UserGetLabelDsc
            ' reports no user label.
            If UserGetLabelDsc(NameOf(Me.SiblingDiscount), result) = False Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("SiblingDiscount")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' String-valued field. Design mode returns placeholder text, and with no source at all the
    ''' getter yields Nothing.
    ''' </summary>
    Public Overrides Property SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SiblingDiscountType Value)"
            If ItemModel IsNot Nothing Then Return DirectCast(Me.ItemModel, HireModel).SiblingDiscountType
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of String)("SiblingDiscountType")
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored before any work, so the model keeps its old text and
            ' no flags or notifications fire. An empty string, by contrast, is stored and marks
            ' the record modified.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = DirectCast(Me.ItemModel, HireModel).SiblingDiscountType
                Dim hasChanged As Boolean = ChangePropertyValue(DirectCast(Me.ItemModel, HireModel).SiblingDiscountType, value, NameOf(Me.SiblingDiscountType))
                If hasChanged Then
                    ' Only the property itself is notified; this field raises no formatted or
                    ' lookup companion.
                    Me.RaisePropertyChanged(NameOf(Me.SiblingDiscountType))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.SiblingDiscountType), oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property SiblingDiscountType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(Me.SiblingDiscountType), result) = False Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("SiblingDiscountType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "Enter Sibling Discount Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Single-precision value read like the others. Design mode shows 1, and the no-source default
    ''' is 0.
    ''' </summary>
    Public Overrides Property SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return DirectCast(Me.ItemModel, HireModel).SiblingDiscountValue
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Single)("SiblingDiscountValue")
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Single = DirectCast(Me.ItemModel, HireModel).SiblingDiscountValue
                ' The value is stored as Single, so amounts with many decimal places are rounded
                ' to single precision when written.
                Dim hasChanged As Boolean = ChangePropertyValue(DirectCast(Me.ItemModel, HireModel).SiblingDiscountValue, value, NameOf(Me.SiblingDiscountValue))
                If hasChanged Then
                    Me.RaisePropertyChanged(NameOf(Me.SiblingDiscountValue))
                    ' SiblingDiscountValue_Formatted is re-raised so its displayed text follows
                    ' the stored value.
                    Me.RaisePropertyChanged(NameOf(Me.SiblingDiscountValue_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.SiblingDiscountValue), oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(Me.SiblingDiscountValue), result) = False Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("SiblingDiscountValue")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountValue_ToolTip", "Enter Sibling Discount Value")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable date. Design mode parses a sample date, ItemModel supplies its StartDate even when
    ''' it is empty, and LKHireViewModel is read only when there is no item model.
    ''' </summary>
    Public Overrides Property StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' Both branches return the model's value. A model with no start date therefore
                ' yields Nothing and does not fall through to LKHireViewModel.
                If DirectCast(Me.ItemModel, HireModel).StartDate IsNot Nothing Then
                    Return DirectCast(Me.ItemModel, HireModel).StartDate
                Else
                    Return Nothing
                End If
            End If
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Date?)("StartDate")
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = DirectCast(Me.ItemModel, HireModel).StartDate
                ' A Nothing value is accepted and stored, which clears the start date; nullable
                ' setters have no early return, unlike the string setters.
                Dim hasChanged As Boolean = ChangePropertyValue(DirectCast(Me.ItemModel, HireModel).StartDate, value, NameOf(Me.StartDate))
                If hasChanged Then
                    Me.RaisePropertyChanged(NameOf(Me.StartDate))
                    Me.RaisePropertyChanged(NameOf(Me.StartDate_Formatted))
                    ' StartDate_Visible is re-raised as well, so a binding on it re-queries after
                    ' the date changes. Subsidy and Term1InvoiceLineID refresh their Visible
                    ' companions in the same way.
                    Me.RaisePropertyChanged(NameOf(Me.StartDate_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.StartDate), oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property StartDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(Me.StartDate), result) = False Then
                result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property StartDate_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("StartDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Design mode shows "A" as a sample status code, and with no source the getter yields Nothing.
    ''' </summary>
    Public Overrides Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "A"
            If ItemModel IsNot Nothing Then Return DirectCast(Me.ItemModel, HireModel).Status
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of String)("Status")
        End Get
        Set(value As String)
            ' Nothing is ignored as in the other string setters, so the status can only be
            ' replaced, never cleared to Nothing, through this property.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = DirectCast(Me.ItemModel, HireModel).Status
                Dim hasChanged As Boolean = ChangePropertyValue(DirectCast(Me.ItemModel, HireModel).Status, value, NameOf(Me.Status))
                If hasChanged Then
                    Me.RaisePropertyChanged(NameOf(Me.Status))
                    ' Status_Formatted is re-raised so the displayed status text follows the
                    ' stored code.
                    Me.RaisePropertyChanged(NameOf(Me.Status_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.Status), oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(Me.Status), result) = False Then
                result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Active status option, keyed "Status_Active". Only Hide or an unrecognised
    ''' result hides it, since Show and Notspecified both show it. Without a user rule every status
    ''' option below is therefore visible.
    ''' </summary>
    Public ReadOnly Property Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Active")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as Status_Active_Visible, keyed "Status_Cancelled".
    ''' </summary>
    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Cancelled")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed "Status_OfferDeclined"; the key must match whatever user code checks.
    ''' </summary>
    Public ReadOnly Property Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_OfferDeclined")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Evaluating")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed "Status_Considering".
    ''' </summary>
    Public ReadOnly Property Status_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Considering")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_ModificationRequested")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed "Status_Offered".
    ''' </summary>
    Public ReadOnly Property Status_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Offered")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_RequestedCancellation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed "Status_ValidationRequired".
    ''' </summary>
    Public ReadOnly Property Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_ValidationRequired")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed "Status_Waiting". A user rule can hide any one option independently of the
    ''' others.
    ''' </summary>
    Public ReadOnly Property Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Waiting")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The fallback here is a descriptive sentence rather than the "Enter ..." prompt the other
    ''' tooltips use, keyed "Status_ToolTip".
    ''' </summary>
    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("Status")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Status_ToolTip", "Current Status of the Hire")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable key read like StartDate. A model with no subsidy returns Nothing without consulting
    ''' LKHireViewModel.
    ''' </summary>
    Public Overrides Property Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If DirectCast(Me.ItemModel, HireModel).Subsidy IsNot Nothing Then
                    Return DirectCast(Me.ItemModel, HireModel).Subsidy
                Else
                    Return Nothing
                End If
            End If
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Guid?)("Subsidy")
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = DirectCast(Me.ItemModel, HireModel).Subsidy
                ' Assigning Nothing clears the subsidy link in the model, and it still counts as a
                ' change when a value was set before.
                Dim hasChanged As Boolean = ChangePropertyValue(DirectCast(Me.ItemModel, HireModel).Subsidy, value, NameOf(Me.Subsidy))
                If hasChanged Then
                    Me.RaisePropertyChanged(NameOf(Me.Subsidy))
                    ' Subsidy_Visible and the lookup Subsidy_SubsidyLK are re-raised together, so
                    ' both the field's visibility and its looked-up display refresh after the key
                    ' changes.
                    Me.RaisePropertyChanged(NameOf(Me.Subsidy_Visible))
                    Me.RaisePropertyChanged(NameOf(Me.Subsidy_SubsidyLK))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.Subsidy), oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Subsidy_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(Me.Subsidy), result) = False Then
                result = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property Subsidy_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("Subsidy")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount read like SiblingDiscount. Design mode shows 1, and with no source the getter
    ''' yields 0.
    ''' </summary>
    Public Overrides Property SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return DirectCast(Me.ItemModel, HireModel).SubsidyAmt
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Decimal)("SubsidyAmt")
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = DirectCast(Me.ItemModel, HireModel).SubsidyAmt
                Dim hasChanged As Boolean = ChangePropertyValue(DirectCast(Me.ItemModel, HireModel).SubsidyAmt, value, NameOf(Me.SubsidyAmt))
                If hasChanged Then
                    Me.RaisePropertyChanged(NameOf(Me.SubsidyAmt))
                    ' SubsidyAmt_Formatted is re-raised so the formatted amount tracks the stored
                    ' value.
                    Me.RaisePropertyChanged(NameOf(Me.SubsidyAmt_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.SubsidyAmt), oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property SubsidyAmt_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(Me.SubsidyAmt), result) = False Then
                result = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property SubsidyAmt_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("SubsidyAmt")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("SubsidyAmt_ToolTip", "Enter Subsidy Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Free-text field. Design mode returns placeholder text, and with no source the getter yields
    ''' Nothing.
    ''' </summary>
    Public Overrides Property Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            If ItemModel IsNot Nothing Then Return DirectCast(Me.ItemModel, HireModel).Tags
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of String)("Tags")
        End Get
        Set(value As String)
            ' Nothing is ignored; to clear the tags, assign an empty string, which is stored and
            ' flags the record modified.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = DirectCast(Me.ItemModel, HireModel).Tags
                Dim hasChanged As Boolean = ChangePropertyValue(DirectCast(Me.ItemModel, HireModel).Tags, value, NameOf(Me.Tags))
                If hasChanged Then
                    Me.RaisePropertyChanged(NameOf(Me.Tags))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.Tags), oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Tags_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(Me.Tags), result) = False Then
                result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property Tags_ToolTip As String
        Get
            Dim result = UserDefinedToolTip("Tags")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable key read like Subsidy. A model with no invoice line returns Nothing and never
    ''' reaches LKHireViewModel.
    ''' </summary>
    Public Overrides Property Term1InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If DirectCast(Me.ItemModel, HireModel).Term1InvoiceLineID IsNot Nothing Then
                    Return DirectCast(Me.ItemModel, HireModel).Term1InvoiceLineID
                Else
                    Return Nothing
                End If
            End If
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Guid?)("Term1InvoiceLineID")
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = DirectCast(Me.ItemModel, HireModel).Term1InvoiceLineID
                ' Nothing is accepted, which detaches the term 1 invoice line from the model.
                Dim hasChanged As Boolean = ChangePropertyValue(DirectCast(Me.ItemModel, HireModel).Term1InvoiceLineID, value, NameOf(Me.Term1InvoiceLineID))
                If hasChanged Then
                    Me.RaisePropertyChanged(NameOf(Me.Term1InvoiceLineID))
                    Me.RaisePropertyChanged(NameOf(Me.Term1InvoiceLineID_Visible))
                    ' Like Subsidy, this re-raises its Visible companion and its lookup companion
                    ' so both re-read after the key changes.
                    Me.RaisePropertyChanged(NameOf(Me.Term1InvoiceLineID_Term1InvoiceLineIDLK))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.Term1InvoiceLineID), oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Term1InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(Me.Term1InvoiceLineID), result) = False Then
                ' Falls back to the language string "Term1InvoiceLineID" only when UserGetLabelDsc
                ' reports no user label.
                result = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property Term1InvoiceLineID_ToolTip As String
        Get
            ' Same tooltip fallback as the other fields, keyed "Term1InvoiceLineID_ToolTip".
            Dim result = UserDefinedToolTip("Term1InvoiceLineID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Term1InvoiceLineID_ToolTip", "Enter Term 1 Invoice Line ID")
            End If
            Return result
        End Get
    End Property

End Class
