' Projects the columns of the service type record reached through ServiceType_ServiceTypeLK onto
' the prospectus item view model as read-only values. Each column gets a label property and a
' visibility property, and two columns also get a formatted text property. Value getters read the
' record through null-conditional access, and in design mode they return fixed placeholders
' instead. Label, formatted and visibility getters first give user code a chance through
' UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, keyed by the ServiceType_
' prefixed column name, and fall back to built-in defaults only when that code declines. Several
' visibility defaults also read ViewMode and the column's own value getter, so they depend on the
' value properties beside them.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models

Imports VelneNor.SDKCore


Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "ViewModel Properties"

#Region "Fields / Properties from tblServiceType"
    ''' <summary>
    ''' Display text for the stored category. UserGetFormattedValue is asked first with the key
    ''' ServiceType_ServiceTypeCategory, and the enum list is consulted only when it returns False,
    ''' so a hook that returns True fully replaces the default text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            ' Starts empty; the hook receives this variable and, when it handles the key, leaves
            ' its own text in it for the Return below.
            Dim formattedValue = ""
            If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", formattedValue) Then
                ' Picks the enum list entry whose key, converted to Integer, equals
                ' ServiceType_ServiceTypeCategory; for a stored 2 the entry keyed by the member
                ' with value 2 is chosen. The list is sorted by display text before filtering, so
                ' if several keys matched, FirstOrDefault would take the alphabetically first
                ' text.
                Dim temp = Tortenix.Xperios.Core.CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum).OrderBy(Function(x) x.Value).Where(Function(x) CInt(x.Key) = Me.ServiceType_ServiceTypeCategory).FirstOrDefault()
                ' The entry's Value is the display text handed back to the binding.
                formattedValue = temp.Value
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the category. UserGetLabelDsc gets the ServiceType_ prefixed key first; when it
    ''' declines, XperiosLanguage is asked for the bare column key, with the English text passed as
    ''' its fallback. Every _Label property below follows this same two-step order, so a user-code
    ''' override always wins over the language table.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            ' Initialized empty so the hook starts from a defined value; when the hook returns
            ' False the variable is overwritten by the language lookup anyway.
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Maps the user-code visibility decision to a Boolean: Hide gives False, Show gives True,
    ''' Notspecified gives True without looking at the value, and any other enum value gives False,
    ''' so an unrecognised result hides the field rather than showing it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            ' UserCodeCheckVisibility receives the same key string that the label and formatted
            ' hooks for this column receive.
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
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
    ''' VSEditor ties the property to column ServiceTypeFullDsc of tblServiceType with a maximum
    ''' length of 10000 characters; the property has no setter, so nothing written through the
    ''' editor flows back through this getter.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            ' In design mode the lookup record is not read at all; a fixed placeholder naming the
            ' column is returned instead.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            End If
            ' The null-conditional read yields Nothing when ServiceType_ServiceTypeLK is Nothing,
            ' so callers must expect Nothing as well as text.
            Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
        End Get
    End Property

    ''' <summary>
    ''' The language key keeps the Dsc suffix while the fallback text drops it, so a missing
    ''' translation shows Service Type Full.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the category, this field hides itself when user code does not decide and the item is
    ''' in Show view mode with no text; in any other view mode it stays visible even when empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        ' VB string equality treats Nothing as equal to an empty string, so both a
                        ' blank description and a missing lookup record, which makes the getter
                        ' return Nothing, hide the field.
                        If ServiceType_ServiceTypeFullDsc = "" Then Return False ' EMPTY STRING
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the LedgerCode column and declared as a plain Guid, unlike Department, Manager and
    ''' AssistantManager, which are Guid? and can carry no value.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            ' Design mode returns a parsed constant Guid instead of reading the record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_LedgerCode", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Ledger code has no emptiness rule: when user code does not decide, it is shown in every view
    ''' mode whatever Guid it holds.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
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
    ''' Nullable, so the getter passes through either a missing value from the record or Nothing
    ''' when the lookup record itself is Nothing.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            ' The design-mode result is a Guid with a value, so in design mode the IsNothing test
            ' in ServiceType_Department_Visible never hides the field.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.Department
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_Department", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        ' IsNothing is True only when the Guid? carries no value, which also
                        ' covers a Nothing lookup record; any Guid that is present, whatever its
                        ' value, keeps the field visible.
                        If IsNothing(ServiceType_Department) Then Return False ' EMPTY STRING / EMPTY GUID
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Limited to 200 characters by the editor attribute; the text is returned as stored, with no
    ''' URL parsing or checking in this getter.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            End If
            Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same Show-mode rule as the full description: blank text or Nothing hides the URL only while
    ''' ViewMode is Show.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        If ServiceType_TermsAndConditionsURL = "" Then Return False ' EMPTY STRING
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Allows up to 10000 characters, matching the full description rather than the 200-character
    ''' URL column.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditions Value)"
            End If
            Return ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditions", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        ' Nothing and "" both hide the terms in Show mode, by the same VB string
                        ' comparison described for the full description.
                        If ServiceType_TermsAndConditions = "" Then Return False ' EMPTY STRING
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The two e-mail columns share the 128-character limit, the design-mode placeholder pattern
    ''' and the blank-hides-in-Show rule.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FromEmail Value)"
            End If
            Return ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_FromEmail", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        If ServiceType_FromEmail = "" Then Return False ' EMPTY STRING
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            End If
            ' The reply address is read independently of FromEmail; neither getter falls back to
            ' the other when one is blank.
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        If ServiceType_ReplyEmail = "" Then Return False ' EMPTY STRING
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Telephone number held as text limited to 30 characters, which is why the blank-string
    ''' visibility test applies to it rather than a numeric check.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EnquiryTelNo Value)"
            End If
            Return ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        If ServiceType_EnquiryTelNo = "" Then Return False ' EMPTY STRING
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean column; design mode returns False instead of reading the record.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return ServiceType_ServiceTypeLK?.OfferDiscountCodes
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so when user code does not decide, the flag is shown in every
    ''' view mode whether it is True or False.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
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
    ''' Byte column, so stored values range from 0 to 255; design mode returns 1.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The Byte value comes straight from the record, with no range check between reading
            ' it and binding it.
            Return ServiceType_ServiceTypeLK?.DaysOffersOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysOffersOpen", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' No Show-mode test for Byte columns: a value of 0 is shown like any other when user code does
    ''' not decide.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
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
    ''' Free-text column of up to 4000 characters, with the rule that blank text hides it in Show
    ''' mode.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferOpenPeriodText Value)"
            End If
            Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferOpenPeriodText", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        If ServiceType_OfferOpenPeriodText = "" Then Return False ' EMPTY STRING
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another Byte setting with the same design-time value of 1 and the same unconditional default
    ''' visibility as DaysOffersOpen.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.OfferNotificationFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferNotificationFrequency", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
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
    ''' The invite columns DaysInvitesOpen, InviteOpenPeriodText and InviteNotificationFrequency use
    ''' the same types, limits, design-time values and visibility rules as the offer columns above
    ''' them.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.DaysInvitesOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysInvitesOpen", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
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

    <Core.VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            End If
            Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_InviteOpenPeriodText", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        ' Blank or Nothing hides the invite period text only in Show mode, exactly
                        ' as for the offer period text.
                        If ServiceType_InviteOpenPeriodText = "" Then Return False ' EMPTY STRING
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.InviteNotificationFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_InviteNotificationFrequency", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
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
    ''' Nullable Guid handled like Department: a present value shows, an absent one hides in Show
    ''' mode.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_Manager", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        ' Design mode always supplies a Guid with a value here, so this branch can
                        ' hide the field only when the real record lacks a manager or the lookup
                        ' is Nothing.
                        If IsNothing(ServiceType_Manager) Then Return False ' EMPTY STRING / EMPTY GUID
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_AssistantManager", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        ' Same IsNothing rule as Manager; the two managers are tested
                        ' independently, so either can be hidden while the other shows.
                        If IsNothing(ServiceType_AssistantManager) Then Return False ' EMPTY STRING / EMPTY GUID
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Stored as Integer but compared against BookingTypeEnum members elsewhere in this file;
    ''' design mode returns Individual.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return BookingTypeEnum.Individual
            End If
            Return ServiceType_ServiceTypeLK?.BookingType
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for the booking type. User code gets the first chance via
    ''' UserGetFormattedValue; otherwise the three known members map to fixed English words that do
    ''' not pass through XperiosLanguage, and any other integer yields an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim formattedValue = ""
            If Not UserGetFormattedValue("ServiceType_BookingType", formattedValue) Then
                ' Reads the property again rather than the record, so the design-mode value
                ' Individual formats as "Individual".
                Select Case Me.ServiceType_BookingType
                    Case BookingTypeEnum.Individual
                        formattedValue = "Individual"
                    Case BookingTypeEnum.Groups
                        formattedValue = "Groups"
                    Case BookingTypeEnum.List
                        formattedValue = "List"
                    Case Else
                        formattedValue = ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_BookingType", labelDsc) Then
                ' DEFAULT 
                labelDsc = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other non-nullable columns, the booking type does have a Show-mode hiding rule,
    ''' keyed to one enum member instead of a blank test, because an Integer cannot be empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Show Then
                        ' Individual plays the role of the empty value here: in Show mode a
                        ' booking type of Individual hides the field while Groups or List keep it
                        ' visible. Since the design-mode placeholder is Individual, the field also
                        ' hides in design mode whenever ViewMode is Show.
                        If ServiceType_BookingType = BookingTypeEnum.Individual Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region


#End Region


End Class
