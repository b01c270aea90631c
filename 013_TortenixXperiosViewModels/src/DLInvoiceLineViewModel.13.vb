' Exposes read-only, display-ready values of the service type that this invoice line points to,
' each read from the ServiceType_ServiceTypeLK lookup object. Fields come in groups: the raw
' value, then usually a label, a visibility flag and sometimes formatted text, with extra flags
' for the individual choices of coded fields. Label, formatted and visibility getters first ask a
' per-field user hook keyed by the property name, and use built-in rules only when the hook
' declines. In design mode the raw values return fixed placeholders, so a designer can render
' without a loaded lookup. No state is kept here; every getter reads the lookup and ViewMode again
' on each call.
Imports System.ComponentModel
Imports System.Text.Json.Nodes
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.IntegrationPartners

Partial Public Class DLInvoiceLineViewModel


#Region "LK_ServiceType Properties"
 

    ''' <summary>
    ''' Display text for the booking type. If the user hook formats the value, its text wins.
    ''' Otherwise each of the three enum members maps to its English name, and any other value, such
    ''' as an undefined integer cast to the enum, gives an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            ' If the hook reports success but leaves this untouched, the getter returns this empty
            ' string.
            Dim _ret = ""
            If Not UserGetFormattedValue("ServiceType_BookingType", _ret) Then
                Select Case ServiceType_BookingType
                    Case BookingTypeEnum.Individual
                        Return "Individual"
                    Case BookingTypeEnum.Groups
                        Return "Groups"
                    Case BookingTypeEnum.List
                        Return "List"
                    Case Else
                        Return ""
                End Select
            End If
            Return _ret
        End Get
    End Property


    ''' <summary>
    ''' Caption for the booking type. Hook text wins when UserGetLabelDsc returns True. Otherwise
    ''' the language lookup is asked with the key "BookingType" and English text. The lookup key
    ''' drops the "ServiceType_" prefix that the hook key keeps.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_BookingType", _ret) Then
                Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Visibility is resolved in three tiers. First, an explicit Hide or Show from the hook. Then,
    ''' for Notspecified, search forms show the field only while it holds something other than
    ''' Individual, and all other forms always show it. Finally, any other hook result hides it. For
    ''' example, a search form with Groups gives True, and the same form with Individual gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
                        ' The doubled comparison reduces to ServiceType_BookingType <> Individual,
                        ' so on a search form Individual counts like an unset criterion.
                        Return ((Me.ServiceType_BookingType = BookingTypeEnum.Individual) = False)
                    Else
                        Return True
                    End If
                ' A hook result outside the three known members hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Individual choice itself. Unlike the field's own flag it ignores ViewMode,
    ''' so Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_Individual")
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
    ''' Same rule as the Individual choice. Its own hook key lets the Groups option be hidden alone
    ''' while the other choices stay.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_Groups")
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
    ''' Same rule again for the List option, under the key "ServiceType_BookingType_List".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_List")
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
    ''' Read-only value from the service type lookup. The attribute names the tblServiceType column
    ''' and a 50-character limit. Design mode returns a bracketed placeholder, and at run time the
    ''' value is taken from ServiceType_ServiceTypeLK.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DelegateType1 Value)"
            Else
                ' With no lookup loaded, the String branch keeps Nothing, so callers must handle a
                ' Nothing string and not only "".
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.DelegateType1)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Hook caption first, then the language lookup with the key "DelegateType1" and the English
    ''' fallback text.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_DelegateType1", _ret) Then
                Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' On search forms the field hides when the value is empty. VB string equality treats Nothing =
    ''' "" as True, so a missing lookup hides it too. For example, "Adult" is shown, while "" or
    ''' Nothing is hidden. Other forms always show it under Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
                        Return ((Me.ServiceType_DelegateType1 = "") = False)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as DelegateType1: a placeholder in design mode, the lookup's value otherwise,
    ''' and Nothing when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DelegateType2 Value)"
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.DelegateType2)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption keyed "ServiceType_DelegateType2" for the hook and "DelegateType2" for the language
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_DelegateType2", _ret) Then
                Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Hidden on search forms when the value is "" or Nothing, through the same VB string-equality
    ''' rule as DelegateType1.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
                        Return ((Me.ServiceType_DelegateType2 = "") = False)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Third delegate type column, read the same way. The design placeholder lets layouts show
    ''' non-empty text.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DelegateType3 Value)"
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.DelegateType3)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "DelegateType3".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_DelegateType3", _ret) Then
                Return XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Search forms hide it when it is empty or the lookup is missing. Explicit hook Show still
    ''' forces it visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
                        Return ((Me.ServiceType_DelegateType3 = "") = False)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Fourth delegate type column, with a 50-character limit like the others.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DelegateType4 Value)"
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.DelegateType4)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "DelegateType4".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_DelegateType4", _ret) Then
                Return XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Same search-mode emptiness test as the other delegate types.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
                        Return ((Me.ServiceType_DelegateType4 = "") = False)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' For a Boolean result, the Nothing branch of If() converts to False. A service type without a
    ''' loaded lookup therefore reads as False, the same as in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.ShowInCatalog)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "ShowInCatalog".
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_ShowInCatalog", _ret) Then
                Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Both view-mode branches return True, because a Boolean has no empty state to test. Only the
    ''' hook can hide this flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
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
    ''' Nullable Guid value. Design mode returns a fixed parsed Guid. At run time a missing lookup
    ''' gives a Guid? with no value, because the If() result type is Guid?.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.NoteOfInterestArea)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "NoteOfInterestArea".
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_NoteOfInterestArea", _ret) Then
                Return XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' On search forms the field shows only when the Guid has a value. The doubled negation reduces
    ''' to HasValue, so a missing lookup or an unset reference hides it there.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
                        Return ((Me.ServiceType_NoteOfInterestArea.HasValue = False) = False)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean from the lookup. Without a lookup the Nothing branch becomes False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.RequestAdditionalContactsIfAdult)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "RequestAdditionalContactsIfAdult".
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", _ret) Then
                Return XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Notspecified shows this flag in every view mode, as with ShowInCatalog.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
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
    ''' A one-character code, per MaxLength 1. Design mode returns "N", which the formatted getter
    ''' shows as "None". Without a lookup the value is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "N"
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.MultiActivityDiscountType)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Maps the code letters "N", "P" and "V" to English words. Any other value, Nothing included,
    ''' falls to the empty string unless the hook supplies text.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim _ret = ""
            If Not UserGetFormattedValue("ServiceType_MultiActivityDiscountType", _ret) Then
                Select Case ServiceType_MultiActivityDiscountType
                    Case "N"
                        Return "None"
                    Case "P"
                        Return "Percentage"
                    Case "V"
                        Return "Value"
                    Case Else
                        Return ""
                End Select
            End If
            Return _ret
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "MultiActivityDiscountType".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountType", _ret) Then
                Return XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Search forms hide the field only when the code is "" or Nothing. "N" is non-empty, so a
    ''' service type whose code means None stays visible in search.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
                        Return ((Me.ServiceType_MultiActivityDiscountType = "") = False)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the None choice. It ignores ViewMode, so Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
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
    ''' Same rule for the Percentage choice, with its own hook key.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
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
    ''' Same rule for the Value choice, with its own hook key.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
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
    ''' Single from the lookup. Without a lookup the Nothing branch converts to 0, and design mode
    ''' returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue() As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.MultiActivityDiscountValue)
            End If
        End Get
    End Property


    ''' <summary>
    ''' String.Format without a format provider uses the current culture. For example, 0.5 renders
    ''' as "0.5" or "0,5" depending on the culture, and no fixed decimal count is applied.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim _ret = ""
            If Not UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", _ret) Then
                Return String.Format("{0}", ServiceType_MultiActivityDiscountValue)
            End If
            Return _ret
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "MultiActivityDiscountValue".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", _ret) Then
                Return XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Search forms hide the value only when it is exactly 0, which is also what a missing lookup
    ''' yields. For example, 0 is hidden and 0.25 is shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
                        Return ((Me.ServiceType_MultiActivityDiscountValue = 0) = False)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Single read the same way as the discount value: 1 in design mode, and 0 when no lookup is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount() As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.MultiActivityAdultDiscount)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Rendered through the current culture with no hook text, as for the discount value.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim _ret = ""
            If Not UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", _ret) Then
                Return String.Format("{0}", ServiceType_MultiActivityAdultDiscount)
            End If
            Return _ret
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "MultiActivityAdultDiscount".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", _ret) Then
                Return XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Hidden on search forms only at exactly 0, so a missing lookup and a zero discount look the
    ''' same there.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
                        Return ((Me.ServiceType_MultiActivityAdultDiscount = 0) = False)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Int32 from the lookup. Without a lookup the Nothing branch converts to 0, and design mode
    ''' returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo() As Int32
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.MultiActivityDiscountMaxNo)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "MultiActivityDiscountMaxNo".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", _ret) Then
                Return XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' On search forms, 0 hides the field and any other count shows it. For example, 3 is shown
    ''' while 0 or a missing lookup is hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
                        Return ((Me.ServiceType_MultiActivityDiscountMaxNo = 0) = False)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean from the lookup. It reads False both without a lookup and in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.SendWithdrawalEmail)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "SendWithdrawalEmail".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendWithdrawalEmail", _ret) Then
                Return XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' With no hook decision, this flag is shown in search and edit forms alike.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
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
    ''' Boolean read the same way. A missing lookup yields False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.SendTransferEmail)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "SendTransferEmail".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendTransferEmail", _ret) Then
                Return XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Only an explicit hook Hide, or an unknown hook result, makes this flag invisible.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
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
    ''' Boolean from the lookup. It is False when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.SendNextLessonEmail)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "SendNextLessonEmail".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendNextLessonEmail", _ret) Then
                Return XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Notspecified shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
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
    ''' Boolean from the lookup. It is False without a lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.SendWithdrawalAndTransferToTeacherEmail)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup with the key and English text of the full
    ''' column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", _ret) Then
                Return XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Visible unless the hook answers Hide or gives an unknown result.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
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
    ''' Boolean from the lookup. It is False without a lookup or in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.SendResourceAssignedEmail)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from the hook, or from the language lookup keyed "SendResourceAssignedEmail".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label() As String
        Get
            Dim _ret = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", _ret) Then
                Return XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            Else
                Return _ret
            End If
        End Get
    End Property


    ''' <summary>
    ''' Visible unless the hook answers Hide or gives an unknown result.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.FormViewModeEnum.Search) Then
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
    ''' Nullable Guid read like NoteOfInterestArea: a fixed parsed Guid in design mode, and a Guid?
    ''' with no value when the lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.ServiceType_ServiceTypeLK Is Nothing, Nothing, Me.ServiceType_ServiceTypeLK.ResourceServiceType)
            End If
        End Get
    End Property

#End Region

End Class
