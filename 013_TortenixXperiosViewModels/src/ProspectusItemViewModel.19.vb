Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "Lookups"
#Region "Service Type"
    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            ' The user rule from UserCodeCheckVisibility wins: Hide and Show are final. Only
            ' Notspecified falls back to the default, which for the booking-type options is
            ' always visible in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show
            ' or Notspecified, and such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_List")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.String"/> value representing the delegated role type that freelance teachers are allowed to access for the specified task.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            ' In design mode the getter never reads ServiceType_ServiceTypeLK. It returns a
            ' fixed placeholder so the designer has text to lay out, which also keeps the
            ' field visible in Calendar view.
            If Bootstrapper.IsDesignMode = True Then Return "(DelegateType1 Value)"
            ' The null-conditional gives Nothing when no service type is linked, so readers of
            ' this property must accept Nothing as well as "".
            Return ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim lbldsc As String = ""
            ' A user-defined label takes precedence. Only when UserGetLabelDsc returns False
            ' is lbldsc replaced by the language string under key "DelegateType1", with
            ' "Delegate Type 1" as the fallback text. The lookup key drops the ServiceType_
            ' prefix used for the user label.
            If UserGetLabelDsc("ServiceType_DelegateType1", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user visibility rule, Calendar view shows the field only when it
                    ' holds a value; every other view mode shows it regardless.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.Calendar
                            ' In VB, = against "" also treats Nothing as equal. So in Calendar
                            ' view this hides DelegateType1 both when it is empty and when no
                            ' service type is linked, since the getter then yields Nothing.
                            If Me.ServiceType_DelegateType1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.String"/> value representing the delegated role type that freelance teachers are allowed to access for the specified task.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DelegateType2 Value)"
            ' Nothing when no service type is linked, as for DelegateType1.
            Return ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim lbldsc As String = ""
            ' The user label wins; otherwise key "DelegateType2" with "Delegate Type 2" as
            ' fallback text.
            If UserGetLabelDsc("ServiceType_DelegateType2", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.Calendar
                            ' Same rule as DelegateType1: Nothing or "" hides DelegateType2 in
                            ' Calendar view.
                            If Me.ServiceType_DelegateType2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.String"/> value representing the delegated role type that freelance teachers are allowed to access for the specified task.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DelegateType3 Value)"
            ' Nothing when no service type is linked, as for DelegateType1.
            Return ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim lbldsc As String = ""
            ' The user label wins; otherwise key "DelegateType3" with "Delegate Type 3" as
            ' fallback text.
            If UserGetLabelDsc("ServiceType_DelegateType3", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.Calendar
                            ' Same rule as DelegateType1: Nothing or "" hides DelegateType3 in
                            ' Calendar view.
                            If Me.ServiceType_DelegateType3 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.String"/> value representing the delegated role type that freelance teachers are allowed to access for the specified task.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DelegateType4 Value)"
            ' Nothing when no service type is linked, as for DelegateType1.
            Return ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim lbldsc As String = ""
            ' The user label wins; otherwise key "DelegateType4" with "Delegate Type 4" as
            ' fallback text.
            If UserGetLabelDsc("ServiceType_DelegateType4", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.Calendar
                            ' Same rule as DelegateType1: Nothing or "" hides DelegateType4 in
                            ' Calendar view.
                            If Me.ServiceType_DelegateType4 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Boolean"/> value representing whether a shared service type is visible in a prospective students view in the portal system.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            ' Design mode shows the flag as False without reading the linked service type.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return ServiceType_ServiceTypeLK?.ShowInCatalog
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_ShowInCatalog", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Boolean settings have no Calendar rule, because Case Else covers every
                    ' view mode. A False flag therefore still shows in Calendar view, while
                    ' the string, Guid and number fields there are hidden when empty, unset or
                    ' zero.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Nullable(Of System.Guid)"/> value representing the primary key of the data entity type relating to the application module specific area.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no service type is linked, which the Calendar rule below treats as
            ' unset.
            Return ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_NoteOfInterestArea", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.Calendar
                            ' A Guid? without a value hides the area in Calendar view, whether
                            ' the area is unset or no service type is linked.
                            If Me.ServiceType_NoteOfInterestArea.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Boolean"/> value representing whether a shared service type should request additional contacts if the recipient is an adult.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Calendar rule here either, so a False flag for additional adult
                    ' contacts stays visible.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.String"/> value representing the discount type applied when enrolling in multiple activities.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            ' Design mode returns "N", so ServiceType_MultiActivityDiscountType_Formatted
            ' shows "None" in the designer.
            If Bootstrapper.IsDesignMode = True Then Return "N"
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountType
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application user <see cref="String" /> formatted value specifying the discount type applied when enrolling in multiple activities for the specified task. Returns a value of type <see cref="System.String" />.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim s_formatted As String = ""
            ' A user-supplied formatted value takes precedence, and the built-in captions
            ' below apply only when UserGetFormattedValue returns False.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountType", s_formatted) = False Then
                ' Nothing, from an unset code or from no linked service type, yields an empty
                ' caption.
                If Me.ServiceType_MultiActivityDiscountType Is Nothing Then
                    s_formatted = ""
                Else
                    ' MaxLength 1 makes this a one-character code: "N" gives "None", "P" gives
                    ' "Percentage" and "V" gives "Value". Any other code, including "", gives
                    ' "", so an unrecognised code shows blank. These captions are literal
                    ' strings; only the labels go through XperiosLanguage.
                    Select Case Me.ServiceType_MultiActivityDiscountType
                        Case "N"
                            s_formatted = "None"
                        Case "P"
                            s_formatted = "Percentage"
                        Case "V"
                            s_formatted = "Value"
                        Case Else
                            s_formatted = ""
                    End Select
                End If
            End If

            Return s_formatted
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountType", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.Calendar
                            ' Calendar view hides the discount type only when the code is ""
                            ' or Nothing. "N" is not empty, so a type of None is still shown
                            ' there with its "None" caption.
                            If Me.ServiceType_MultiActivityDiscountType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            ' The individual code options have no view-mode rule. Without a user rule, None,
            ' Percentage and Value are each visible in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Single"/> value representing the discount value applied when enrolling in multiple activities.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            ' Design mode returns 1, a nonzero value, so the field stays visible in Calendar
            ' view and the formatted text reads "1".
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountValue
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> formatted value of the discount value applied when enrolling in multiple activities.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim s_formatted As String = ""
            ' A user-supplied formatted value takes precedence over the culture-formatted
            ' number.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", s_formatted) = False Then
                ' String.Format without a provider uses the current culture, and "{0}" applies
                ' no fixed decimals. 2.5 shows as "2.5" or "2,5" depending on the user's
                ' culture, and 10 shows as "10".
                s_formatted = String.Format("{0}", Me.ServiceType_MultiActivityDiscountValue)
            End If

            Return s_formatted
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.Calendar
                            ' This is an exact comparison with zero. Only a stored 0 hides the
                            ' discount value in Calendar view; 0.01 or a negative value still
                            ' shows it.
                            If Me.ServiceType_MultiActivityDiscountValue = 0.0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Single"/> value representing the additional discount value applied when enrolling additional adults in multiple activities.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            ' Design mode returns 1, so the adult discount stays visible in Calendar view and
            ' formats as "1".
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> formatted value of the additional discount applied when enrolling additional adults in multiple activities.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim s_formatted As String = ""
            ' A user-supplied formatted value takes precedence over the culture-formatted
            ' number.
            If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", s_formatted) = False Then
                ' Formatted in the current culture like the discount value, so 1.5 may show as
                ' "1.5" or "1,5".
                s_formatted = String.Format("{0}", Me.ServiceType_MultiActivityAdultDiscount)
            End If

            Return s_formatted
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.Calendar
                            ' Same exact-zero rule as the discount value: only a stored 0
                            ' hides the adult discount in Calendar view.
                            If Me.ServiceType_MultiActivityAdultDiscount = 0.0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Int32"/> value representing the maximum number of how many times a discount can be applied when enrolling in multiple activities.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            ' Design mode returns 1, so the maximum count stays visible in Calendar view.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.Calendar
                            ' Calendar view hides the maximum count only when it is 0; a
                            ' maximum of 1 or more is shown.
                            If Me.ServiceType_MultiActivityDiscountMaxNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Boolean"/> value representing whether a shared service type should send a withdrawal email to recipients.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return ServiceType_ServiceTypeLK?.SendWithdrawalEmail
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Calendar rule, so a False withdrawal-email flag stays visible in
                    ' every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Boolean"/> value representing whether a shared service type should send a transfer email to recipients.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return ServiceType_ServiceTypeLK?.SendTransferEmail
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_SendTransferEmail", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Calendar rule, so a False transfer-email flag stays visible in every
                    ' view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Boolean"/> value representing whether a shared service type should send an email notification of the next lesson to recipients.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return ServiceType_ServiceTypeLK?.SendNextLessonEmail
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Calendar rule, so a False next-lesson-email flag stays visible in
                    ' every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Boolean"/> value representing whether a shared service type should send a transfer and withdrawal email to the teacher.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return ServiceType_ServiceTypeLK?.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Calendar rule, so a False teacher withdrawal and transfer flag stays
                    ' visible in every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Boolean"/> value representing whether a shared service type should send a resource assigned email to the teacher.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return ServiceType_ServiceTypeLK?.SendResourceAssignedEmail
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Calendar rule, so a False resource-assigned flag stays visible in
                    ' every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the <see cref="System.Nullable(Of System.Guid)"/> value representing the primary key of the data entity type relating to the application module specific area.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no service type is linked, which the Calendar rule below treats as
            ' unset.
            Return ServiceType_ServiceTypeLK?.ResourceServiceType
        End Get
    End Property

    ''' <summary>
    ''' Gets the current application users <see cref="String"/> value specifying the language culture code related to the user defined label and the current application first UI language setup.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim lbldsc As String = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            Return lbldsc
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the item's field label and value should be visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.Calendar
                            ' As with NoteOfInterestArea, a Guid? without a value hides the
                            ' resource service type in Calendar view.
                            If Me.ServiceType_ResourceServiceType.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

#End Region
#End Region

End Class
