' Exposes fields of the service type linked to a discount code as read-only view-model properties,
' each paired with a label and a visibility flag for binding. Every value getter returns a fixed
' placeholder when Bootstrapper.isDesignMode is set. Otherwise it reads ServiceType_ServiceTypeLK
' and falls back to Nothing, or False for Boolean fields, when that lookup is absent. Label
' getters first ask UserGetLabelDsc for an override keyed by the property name, then fall back to
' EnsembleViewModel.GetTextString. Visibility getters let UserCodeCheckVisibility force the
' result; under its Default result they may hide empty or unset values in View mode. No property
' stores state, so each read reflects the current lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class DiscountCodeViewModel
    Inherits RecordCardBaseViewModel(Of DiscountCodeModel)


#Region " Tortenix Discount Code View Model Properties "

    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security 
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            ' The key passed is the property name without its _Visible suffix. A False or True
            ' result from UserCodeCheckVisibility overrides everything, and only Default reaches
            ' the ViewMode test below.
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    ' Under Default this control is shown in View mode and in every other mode
                    ' alike, because its value is never inspected.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three named ones hides the control,
                ' so an enum member added later stays hidden until a case handles it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Department of the linked service type, read through ServiceType_ServiceTypeLK, with the
    ''' VSEditor attribute naming the source table and column. Because it is Guid?, it can report no
    ''' department as Nothing, and ServiceType_Department_Visible relies on that.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")> 
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            ' While Bootstrapper reports design mode, a fixed Guid is returned and the lookup is
            ' never read.
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")  
            ' The lookup is read once into cat so the null test and the field read use the same
            ' object. With no linked service type the result is Nothing rather than a
            ' null-reference exception.
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            Return cat.Department  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Label As String  
        Get
            ' lbl is handed to UserGetLabelDsc, whose Boolean result says whether it supplied a
            ' label for the key ServiceType_Department. When it returns True, whatever it left in
            ' lbl is returned unchanged.
            Dim lbl As String = ""
            ' The fallback key is the bare column name, without the ServiceType_ prefix that
            ' UserGetLabelDsc receives, and the second argument is the default text.
            If Not UserGetLabelDsc("ServiceType_Department", lbl) Then lbl = EnsembleViewModel.GetTextString("Department", "Department")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                ' Example: in View mode, when the lookup's Department is Nothing, HasValue is
                ' False and the control is hidden. The same record in any other mode shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This also hides the control when the lookup itself is absent, since
                        ' ServiceType_Department then returns Nothing. In design mode the
                        ' placeholder Guid has a value, so the control stays visible.
                        If Not ServiceType_Department.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=255 is carried on the attribute only; this getter neither truncates nor validates
    ''' the URL it returns.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=255)> 
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            ' Design mode returns a readable placeholder naming the field in parentheses, not data
            ' from the lookup.
            If Bootstrapper.isDesignMode Then Return "(TermsAndConditionsURL Value)"  
            ' A missing lookup yields Nothing, not an empty string. The visibility test below
            ' still treats both alike, because Visual Basic string equality considers Nothing
            ' equal to "".
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            Return cat.TermsAndConditionsURL  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String  
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc is tried first; GetTextString is consulted only when it returns
            ' False, with the column name split into words as the default text.
            If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", lbl) Then lbl = EnsembleViewModel.GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            ' Same three-way override as the other visibility getters, keyed by this property's
            ' name.
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: in View mode with no lookup, the URL is Nothing, Nothing = ""
                        ' is True, and the control is hidden. A URL of a single space is not equal
                        ' to "" and stays visible.
                        If ServiceType_TermsAndConditionsURL = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=10000 marks this as the long-text column of the set, against 255 for the URL and
    ''' 128 for the email addresses.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)> 
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            ' Placeholder text for design mode. In View mode it is non-empty, so
            ' ServiceType_TermsAndConditions_Visible shows the control there.
            If Bootstrapper.isDesignMode Then Return "(TermsAndConditions Value)"  
            ' An absent lookup gives Nothing, and the visibility getter treats that as empty.
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            Return cat.TermsAndConditions  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String  
        Get
            Dim lbl As String = ""
            ' The override key keeps the ServiceType_ prefix, while the fallback text key is just
            ' TermsAndConditions.
            If Not UserGetLabelDsc("ServiceType_TermsAndConditions", lbl) Then lbl = EnsembleViewModel.GetTextString("TermsAndConditions", "Terms And Conditions")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            ' Only the Default outcome from UserCodeCheckVisibility lets the content decide
            ' visibility.
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when the text is Nothing or exactly "". In every
                        ' other ViewMode value it is shown regardless of content.
                        If ServiceType_TermsAndConditions = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sender address from the service type, with a column width of 128 recorded on the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)> 
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FromEmail Value)"  
            ' Returns the lookup's string as stored, so any surrounding whitespace passes through
            ' untouched.
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            Return cat.FromEmail  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Label As String  
        Get
            Dim lbl As String = ""
            ' The default label text "From Email" is used only when no user label override exists
            ' and GetTextString returns its default.
            If Not UserGetLabelDsc("ServiceType_FromEmail", lbl) Then lbl = EnsembleViewModel.GetTextString("FromEmail", "From Email")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            ' A forced True from UserCodeCheckVisibility shows the control even when the address
            ' is empty, because the emptiness test runs only under Default.
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: View mode with FromEmail set to Nothing hides the control. Any
                        ' other ViewMode value shows it even when empty.
                        If ServiceType_FromEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reply-to address from the service type, with the same 128 width as FromEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)> 
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ReplyEmail Value)"  
            ' As with the other string fields, a missing lookup yields Nothing, not "".
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            Return cat.ReplyEmail  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Label As String  
        Get
            Dim lbl As String = ""
            ' The label key for the override lookup is ServiceType_ReplyEmail, and the
            ' text-resource key is ReplyEmail.
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", lbl) Then lbl = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            ' The visibility key must match the property name prefix. Renaming the property
            ' without updating this string would detach it from its security entry.
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or absent reply address is hidden only when the form is in View
                        ' mode.
                        If ServiceType_ReplyEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Enquiry telephone number as a string of up to 30 characters per the attribute, so leading
    ''' zeros and formatting are kept.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)> 
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            ' Design mode returns a placeholder string instead of reading the lookup.
            If Bootstrapper.isDesignMode Then Return "(EnquiryTelNo Value)"  
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            Return cat.EnquiryTelNo  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String  
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc is consulted first; "Enquiry Tel No" is the default text only when
            ' that returns False.
            If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", lbl) Then lbl = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: a lookup whose EnquiryTelNo is "" in View mode hides the
                        ' control. The same value in any other mode shows it.
                        If ServiceType_EnquiryTelNo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no unset state, so design mode and a missing lookup both collapse to
    ''' False, indistinguishable from a stored False.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")> 
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False  
            ' Returns False instead of Nothing because the property type is a plain Boolean.
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return False  
            Return cat.OfferDiscountCodes  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String  
        Get
            Dim lbl As String = ""
            ' The label follows the same override-then-fallback order as every other _Label getter
            ' here.
            If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", lbl) Then lbl = EnsembleViewModel.GetTextString("OfferDiscountCodes", "Offer Discount Codes")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is keyed by the property name, as for the other fields.
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Boolean always has a value, so there is no emptiness test; under
                        ' Default the control is visible in every mode.
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bursary flag from the service type, a plain Boolean like OfferDiscountCodes.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferBursary")> 
    Public ReadOnly Property ServiceType_OfferBursary As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False  
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return False  
            ' Read directly from the lookup. The False fallback just above covers the case where
            ' there is no linked service type.
            Return cat.OfferBursary  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferBursary_Label As String  
        Get
            Dim lbl As String = ""
            ' If UserGetLabelDsc supplies a label, GetTextString is not called at all.
            If Not UserGetLabelDsc("ServiceType_OfferBursary", lbl) Then lbl = EnsembleViewModel.GetTextString("OfferBursary", "Offer Bursary")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferBursary_Visible As Boolean
        Get
            ' False and True from UserCodeCheckVisibility are returned directly; Default shows the
            ' control whatever the flag holds.
            Select Case UserCodeCheckVisibility("ServiceType_OfferBursary")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from the service type, named with a digit, so the same spelling must be kept in the
    ''' attribute, the lookup member and both string keys below.
    ''' </summary>
    <VSEditor("tblServiceType", "Require2ndContact")> 
    Public ReadOnly Property ServiceType_Require2ndContact As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False  
            ' Design mode and a missing lookup both produce False before the lookup member is
            ' read.
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return False  
            Return cat.Require2ndContact  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_Require2ndContact_Label As String  
        Get
            Dim lbl As String = ""
            ' The fallback text splits the name as "Require 2nd Contact".
            If Not UserGetLabelDsc("ServiceType_Require2ndContact", lbl) Then lbl = EnsembleViewModel.GetTextString("Require2ndContact", "Require 2nd Contact")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_Require2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Require2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Like the other Boolean fields, under Default this is visible in View mode
                    ' even when the flag is False.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid? reference to an email template held on the service type. Nothing means the lookup has
    ''' no template set, or there is no lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")> 
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")  
            ' Nothing here flows straight into HasValue = False in
            ' ServiceType_EmailTemplateApplicationSuccess_Visible.
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            Return cat.EmailTemplateApplicationSuccess  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Label As String  
        Get
            Dim lbl As String = ""
            ' The default text is the property name with spaces between its words; it appears only
            ' when no override exists.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationSuccess", lbl) Then lbl = EnsembleViewModel.GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: in View mode with no template Guid, the control is hidden; with
                        ' any Guid stored, including the design-mode placeholder, it is shown.
                        If Not ServiceType_EmailTemplateApplicationSuccess.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another template reference on the service type, resolved the same way as the other email
    ''' template Guids.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")> 
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")  
            ' cat is local to each getter, so every property re-reads ServiceType_ServiceTypeLK
            ' independently.
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            Return cat.EmailTemplateWelcomeMessage  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Label As String  
        Get
            Dim lbl As String = ""
            ' The override and text-resource keys differ only by the ServiceType_ prefix.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWelcomeMessage", lbl) Then lbl = EnsembleViewModel.GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWelcomeMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset welcome template is hidden in View mode and shown in any other
                        ' mode.
                        If Not ServiceType_EmailTemplateWelcomeMessage.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Template reference for withdrawal processing, taken unchanged from the lookup record.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")> 
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")  
            ' A missing lookup yields Nothing, which is distinct from any stored Guid.
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            Return cat.EmailTemplateWithdrawalProcessed  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Label As String  
        Get
            Dim lbl As String = ""
            ' Same label resolution: override first, then GetTextString with a spaced default.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWithdrawalProcessed", lbl) Then lbl = EnsembleViewModel.GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is the only test, so any Guid the record holds counts as set
                        ' and shows the control.
                        If Not ServiceType_EmailTemplateWithdrawalProcessed.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Template reference read from the service type lookup, exposed as Guid? so an absent template
    ''' is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")> 
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")  
            ' With the lookup present, the stored Guid? is passed through whether or not it has a
            ' value.
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            Return cat.EmailTemplateApplicationAccepted  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Label As String  
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc is tried before GetTextString.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationAccepted", lbl) Then lbl = EnsembleViewModel.GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visible in View mode only when a template Guid is stored; always visible
                        ' in other modes under Default.
                        If Not ServiceType_EmailTemplateApplicationAccepted.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This name, spelled as it stands, is used as the attribute column, the lookup member, and the
    ''' label and visibility keys, so all of them must change together if it is renamed.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")> 
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")  
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            ' Returns the lookup member of the same name; Nothing when there is no lookup.
            Return cat.EmailTemplateApplicationForApprovalSucesss  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Label As String  
        Get
            Dim lbl As String = ""
            ' The fallback default text keeps the name's spelling word for word.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationForApprovalSucesss", lbl) Then lbl = EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationForApprovalSucesss")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: a loaded lookup with no Guid for this template in View mode
                        ' hides the control.
                        If Not ServiceType_EmailTemplateApplicationForApprovalSucesss.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Rejection template reference from the service type, following the same Guid? pattern as the
    ''' templates above.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationRejected")> 
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")  
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            ' No conversion is applied; the lookup's Guid? is returned as is.
            Return cat.EmailTemplateApplicationRejected  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Label As String  
        Get
            Dim lbl As String = ""
            ' The text-resource key is the column name, and the override key is the property name.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationRejected", lbl) Then lbl = EnsembleViewModel.GetTextString("EmailTemplateApplicationRejected", "Email Template Application Rejected")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset rejection template is hidden in View mode only.
                        If Not ServiceType_EmailTemplateApplicationRejected.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Waiting-list template reference, read from the service type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingList")> 
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")  
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            ' Nothing from the lookup passes straight through to the caller.
            Return cat.EmailTemplateWaitingList  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Label As String  
        Get
            Dim lbl As String = ""
            ' GetTextString is reached only when UserGetLabelDsc reports no label for this key.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingList", lbl) Then lbl = EnsembleViewModel.GetTextString("EmailTemplateWaitingList", "Email Template Waiting List")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue False in View mode hides the control; a forced True from
                        ' UserCodeCheckVisibility shows it anyway, since that case returns before
                        ' this test.
                        If Not ServiceType_EmailTemplateWaitingList.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Invitation template reference for the waiting list, kept apart from the plain waiting-list
    ''' template above.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingListInvitation")> 
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")  
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            ' Same null-guarded read as its neighbours.
            Return cat.EmailTemplateWaitingListInvitation  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Label As String  
        Get
            Dim lbl As String = ""
            ' The override key and default text both follow the property name.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingListInvitation", lbl) Then lbl = EnsembleViewModel.GetTextString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingListInvitation")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset invitation template hides the control; in other
                        ' modes it stays visible.
                        If Not ServiceType_EmailTemplateWaitingListInvitation.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Study offer template reference from the service type.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyOffer")> 
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")  
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            ' Read from the local cat so the earlier null test covers this access.
            Return cat.EmailTemplateStudyOffer  
        End Get
    End Property
    ''' <summary>
    ''' The Label descriptor for {0} fetched from {1}
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Label As String  
        Get
            Dim lbl As String = ""
            ' Label lookup order matches every other _Label getter in the region.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyOffer", lbl) Then lbl = EnsembleViewModel.GetTextString("EmailTemplateStudyOffer", "Email Template Study Offer")  
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Is the control for {0} visible or not - usually used with UserGroup security
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: View mode with Nothing here hides the control; any other
                        ' ViewMode value shows it.
                        If Not ServiceType_EmailTemplateStudyOffer.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Study-accepted template reference, read through ServiceType_ServiceTypeLK like the other
    ''' template Guids.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyAccepted")> 
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted As Guid?
        Get
            ' Design mode returns the fixed Guid without reading the lookup.
            If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")  
            Dim cat = ServiceType_ServiceTypeLK : If cat Is Nothing Then Return Nothing  
            ' Returns the lookup's Guid? unchanged, so an unset value in the record arrives as
            ' Nothing.
            Return cat.EmailTemplateStudyAccepted  
        End Get
    End Property
#End Region

End Class    'DiscountCodeViewModel
