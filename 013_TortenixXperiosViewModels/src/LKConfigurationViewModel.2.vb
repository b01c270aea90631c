' Exposes a read-only configuration record to the view as bindable properties. Most settings get a
' group of a value, a caption (_Label) and a visibility flag (_Visible), and one money setting
' also gets a formatted text. Each value getter reads from LKConfigurationModel, but returns a
' fixed result when Bootstrapper.IsDesignMode is set or no model is loaded, so an unbound view
' gets something to show instead of failing. Captions ask UserGetLabelDsc for an override first
' and otherwise fall back to XperiosLanguage with an English caption. Visibility maps the result
' of UserCodeCheckVisibility onto a Boolean, and text and money settings also hide when their
' value is empty or zero. Nothing is cached, so every read goes back to the model and the lookup
' helpers.
Imports Tortenix.Xperios.Models

Partial Public Class LKConfigurationViewModel
    Inherits LKBaseViewModel
    Implements ILKConfigurationViewModel

#Region "Properties"

#Region " user properties "
    ''' <summary>
    ''' Decides whether the pupil-schools field is shown using only the user-code visibility rule;
    ''' no stored value is consulted, so only Hide or an unrecognised result hides it.
    ''' </summary>
    Public ReadOnly Property UsePupilSchools_Visible As Boolean
        Get
            ' The compiler does not tie this string literal to the property name. Renaming the
            ' property keeps the rule lookup on the old key until the literal is changed too.
            Select Case UserCodeCheckVisibility("UsePupilSchools")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the no-rule result. For on/off settings the default is to show
                ' the field, so a setting that is False still gets a visible control.
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Case Else catches any CheckVisibilityEnum member not listed above. A member
                ' added to that enum later would hide every field in this file until each getter
                ' gets a case for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Read-through of the bursary flag: nothing is stored in the view model, so each get returns
    ''' what the current LKConfigurationModel holds at that moment.
    ''' </summary>
    Public ReadOnly Property UseBursary As Boolean Implements ILKConfigurationViewModel.UseBursary
        Get
            ' OrElse short-circuits, so in design mode the model reference is never examined. A
            ' null model also yields False, which a binding cannot tell apart from a stored False.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseBursary
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UseBursary_Label As String
        Get
            ' s is handed to UserGetLabelDsc and is returned only if that call reports success, so
            ' it starts initialised to an empty string.
            Dim s As String = ""
            ' A user-defined caption for the key wins whenever UserGetLabelDsc reports True. When
            ' it reports False, whatever is left in s is discarded and the language table is asked
            ' instead.
            If UserGetLabelDsc("UseBursary", s) Then Return s
            ' The language lookup gets the same key as the override lookup, plus an English
            ' caption that spells out the key's words with spaces, here "Use Bursary".
            Return XperiosLanguage.GetLanguageString("UseBursary", "Use Bursary")
        End Get
    End Property

    Public ReadOnly Property UseBursary_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is called on every read, so a rule that changes at run time
            ' takes effect the next time this property is read.
            Select Case UserCodeCheckVisibility("UseBursary")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property UseLAC As Boolean Implements ILKConfigurationViewModel.UseLAC
        Get
            ' Testing the guard before touching the model is what keeps a view bound before any
            ' configuration record is loaded from hitting a NullReferenceException.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseLAC
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UseLAC_Label As String
        Get
            Dim s As String = ""
            ' Trace: when UserGetLabelDsc reports True, its text is returned and XperiosLanguage
            ' is never called. Otherwise the result comes from the language table for "UseLAC",
            ' with "Use LAC" passed as the English caption.
            If UserGetLabelDsc("UseLAC", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UseLAC", "Use LAC")
        End Get
    End Property

    Public ReadOnly Property UseLAC_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseLAC")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' There is no value test here: a False UseLAC is still shown when no rule exists,
                ' because emptiness hiding applies only to text and money settings.
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property UseSEN As Boolean Implements ILKConfigurationViewModel.UseSEN
        Get
            ' With a model loaded, the result comes only from LKConfigurationModel.UseSEN; the
            ' False from the guard is the only default this getter supplies.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseSEN
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UseSEN_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UseSEN", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UseSEN", "Use SEN")
        End Get
    End Property

    Public ReadOnly Property UseSEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseSEN")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The Implements clause binds this getter to ILKConfigurationViewModel, so its name and
    ''' Boolean type can change only together with that interface.
    ''' </summary>
    Public ReadOnly Property UseHasBeenInCare As Boolean Implements ILKConfigurationViewModel.UseHasBeenInCare
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseHasBeenInCare
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UseHasBeenInCare_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UseHasBeenInCare", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UseHasBeenInCare", "Use Has Been In Care")
        End Get
    End Property

    Public ReadOnly Property UseHasBeenInCare_Visible As Boolean
        Get
            ' Hide and Show are absolute: Show returns True even where Notspecified would hide an
            ' empty text setting, and Hide returns False even when the flag is True.
            Select Case UserCodeCheckVisibility("UseHasBeenInCare")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property UseIsCarer As Boolean Implements ILKConfigurationViewModel.UseIsCarer
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseIsCarer
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UseIsCarer_Label As String
        Get
            Dim s As String = ""
            ' The literal "UseIsCarer" serves as both the override key and the language key, so
            ' both stores must use this same name.
            If UserGetLabelDsc("UseIsCarer", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UseIsCarer", "Use Is Carer")
        End Get
    End Property

    Public ReadOnly Property UseIsCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseIsCarer")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property UseNationality As Boolean Implements ILKConfigurationViewModel.UseNationality
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseNationality
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UseNationality_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UseNationality", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UseNationality", "Use Nationality")
        End Get
    End Property

    ''' <summary>
    ''' Nationality and country are looked up under separate rule keys, so a rule for one field does
    ''' not decide the other.
    ''' </summary>
    Public ReadOnly Property UseNationality_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseNationality")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property UseCountry As Boolean Implements ILKConfigurationViewModel.UseCountry
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseCountry
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UseCountry_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UseCountry", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UseCountry", "Use Country")
        End Get
    End Property

    Public ReadOnly Property UseCountry_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseCountry")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns the model's Gift Aid switch. The guard makes the result False in design mode
    ''' whatever the stored setting is.
    ''' </summary>
    Public ReadOnly Property UseGiftAid As Boolean Implements ILKConfigurationViewModel.UseGiftAid
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseGiftAid
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UseGiftAid_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UseGiftAid", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UseGiftAid", "Use Gift Aid")
        End Get
    End Property

    Public ReadOnly Property UseGiftAid_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseGiftAid")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property UsePronouns As Boolean Implements ILKConfigurationViewModel.UsePronouns
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UsePronouns
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UsePronouns_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UsePronouns", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UsePronouns", "Use Pronouns")
        End Get
    End Property

    ''' <summary>
    ''' For every Boolean setting here, Show and no rule give the same result, so only Hide or an
    ''' unrecognised result changes what the view sees.
    ''' </summary>
    Public ReadOnly Property UsePronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UsePronouns")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Text settings return a bracketed marker such as "(FromEmail Value)" in design mode or with
    ''' no model, not an empty string. The field therefore has text, and its _Visible getter treats
    ''' it as filled.
    ''' </summary>
    Public ReadOnly Property FromEmail As String Implements ILKConfigurationViewModel.FromEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(FromEmail Value)"
            ' A loaded model's value is returned as is, with no trimming or address check. A value
            ' made only of spaces is not equal to "" and so counts as filled for visibility.
            Return LKConfigurationModel.FromEmail
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property FromEmail_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("FromEmail", s) Then Return s
            Return XperiosLanguage.GetLanguageString("FromEmail", "From Email")
        End Get
    End Property

    Public ReadOnly Property FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromEmail")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic, = between strings treats Nothing as equal to "". With no
                    ' rule set, a FromEmail of Nothing or "" hides the field, while a Show rule
                    ' still displays it empty.
                    If FromEmail = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property ReplyEmail As String Implements ILKConfigurationViewModel.ReplyEmail
        Get
            ' ReplyEmail uses the same marker rule as FromEmail but is read on its own, so one
            ' address can be hidden while the other shows.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(ReplyEmail Value)"
            Return LKConfigurationModel.ReplyEmail
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property ReplyEmail_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ReplyEmail", s) Then Return s
            Return XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
        End Get
    End Property

    Public ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReplyEmail")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Trace: Notspecified with ReplyEmail "" gives False; Show with the same empty
                    ' value gives True; Hide with a filled value gives False.
                    If ReplyEmail = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property UsersDefaultToBusinessEmail As Boolean Implements ILKConfigurationViewModel.UsersDefaultToBusinessEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UsersDefaultToBusinessEmail
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UsersDefaultToBusinessEmail_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UsersDefaultToBusinessEmail", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UsersDefaultToBusinessEmail", "Users Default To Business Email")
        End Get
    End Property

    Public ReadOnly Property UsersDefaultToBusinessEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UsersDefaultToBusinessEmail")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This setting is a Boolean, so Notspecified shows it without the emptiness
                    ' test that FromEmail and ReplyEmail apply.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property EnquiryTelNo As String Implements ILKConfigurationViewModel.EnquiryTelNo
        Get
            ' The telephone text is returned exactly as stored. No number formatting happens here,
            ' only the empty check in EnquiryTelNo_Visible.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(EnquiryTelNo Value)"
            Return LKConfigurationModel.EnquiryTelNo
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property EnquiryTelNo_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("EnquiryTelNo", s) Then Return s
            Return XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
        End Get
    End Property

    Public ReadOnly Property EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnquiryTelNo")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The value getter is read again here, so in design mode the marker text
                    ' counts as non-empty and the field shows when no rule applies.
                    If EnquiryTelNo = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property PupilDsc As String Implements ILKConfigurationViewModel.PupilDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilDsc Value)"
            Return LKConfigurationModel.PupilDsc
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property PupilDsc_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilDsc", s) Then Return s
            ' The English caption passed is "Pupil", not the spaced-out key "Pupil Dsc", so this
            ' caption breaks the pattern of its neighbours.
            Return XperiosLanguage.GetLanguageString("PupilDsc", "Pupil")
        End Get
    End Property

    Public ReadOnly Property PupilDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilDsc")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' PupilDsc is compared as a VB string, so Nothing and "" both hide the field
                    ' under Notspecified, while any other text, including the design-mode marker,
                    ' shows it.
                    If PupilDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property StdEmailTemplateImage1URL As Boolean Implements ILKConfigurationViewModel.StdEmailTemplateImage1URL
        Get
            ' Declared Boolean, so like the on/off settings it gives False in design mode or
            ' without a model. Its Notspecified case shows the field without an emptiness test.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.StdEmailTemplateImage1URL
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property StdEmailTemplateImage1URL_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("StdEmailTemplateImage1URL", s) Then Return s
            Return XperiosLanguage.GetLanguageString("StdEmailTemplateImage1URL", "Std Email Template Image 1 URL")
        End Get
    End Property

    Public ReadOnly Property StdEmailTemplateImage1URL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StdEmailTemplateImage1URL")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property StdEmailTemplateImage2URL As Boolean Implements ILKConfigurationViewModel.StdEmailTemplateImage2URL
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.StdEmailTemplateImage2URL
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property StdEmailTemplateImage2URL_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("StdEmailTemplateImage2URL", s) Then Return s
            Return XperiosLanguage.GetLanguageString("StdEmailTemplateImage2URL", "Std Email Template Image 2 URL")
        End Get
    End Property

    Public ReadOnly Property StdEmailTemplateImage2URL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StdEmailTemplateImage2URL")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property StdEmailTemplateHighlightColourHex As String Implements ILKConfigurationViewModel.StdEmailTemplateHighlightColourHex
        Get
            ' The colour is returned as stored text. No hex parsing or validation is done here, so
            ' a malformed value reaches the view unchanged.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(StdEmailTemplateHighlightColourHex Value)"
            Return LKConfigurationModel.StdEmailTemplateHighlightColourHex
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property StdEmailTemplateHighlightColourHex_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("StdEmailTemplateHighlightColourHex", s) Then Return s
            Return XperiosLanguage.GetLanguageString("StdEmailTemplateHighlightColourHex", "Std Email Template Highlight Colour Hex")
        End Get
    End Property

    Public ReadOnly Property StdEmailTemplateHighlightColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StdEmailTemplateHighlightColourHex")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If StdEmailTemplateHighlightColourHex = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property StdEmailTemplateHighlightForeColourHex As String Implements ILKConfigurationViewModel.StdEmailTemplateHighlightForeColourHex
        Get
            ' The fore colour is read separately from the highlight colour, so one can be empty
            ' while the other is set; each has its own emptiness test in its _Visible getter.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(StdEmailTemplateHighlightForeColourHex Value)"
            Return LKConfigurationModel.StdEmailTemplateHighlightForeColourHex
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property StdEmailTemplateHighlightForeColourHex_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("StdEmailTemplateHighlightForeColourHex", s) Then Return s
            Return XperiosLanguage.GetLanguageString("StdEmailTemplateHighlightForeColourHex", "Std Email Template Highlight Fore Colour Hex")
        End Get
    End Property

    Public ReadOnly Property StdEmailTemplateHighlightForeColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StdEmailTemplateHighlightForeColourHex")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If StdEmailTemplateHighlightForeColourHex = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property AdultAge As Byte Implements ILKConfigurationViewModel.AdultAge
        Get
            ' Byte limits the age to 0 through 255. The guard returns 1 instead of the model value
            ' in design mode or when no model is loaded.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1
            Return LKConfigurationModel.AdultAge
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property AdultAge_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AdultAge", s) Then Return s
            Return XperiosLanguage.GetLanguageString("AdultAge", "Adult Age")
        End Get
    End Property

    Public ReadOnly Property AdultAge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdultAge")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Age settings show under Notspecified even when the stored age is 0. Among
                    ' the numeric settings, only WriteOffLimit is hidden at zero.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property ChildResponsibilityAge As Byte Implements ILKConfigurationViewModel.ChildResponsibilityAge
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1
            Return LKConfigurationModel.ChildResponsibilityAge
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property ChildResponsibilityAge_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ChildResponsibilityAge", s) Then Return s
            Return XperiosLanguage.GetLanguageString("ChildResponsibilityAge", "Child Responsibility Age")
        End Get
    End Property

    Public ReadOnly Property ChildResponsibilityAge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildResponsibilityAge")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property MinimumAgeForContactInfo As Byte Implements ILKConfigurationViewModel.MinimumAgeForContactInfo
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1
            ' Read-through like the other ages. This getter does not check this age against
            ' AdultAge or ChildResponsibilityAge.
            Return LKConfigurationModel.MinimumAgeForContactInfo
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property MinimumAgeForContactInfo_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("MinimumAgeForContactInfo", s) Then Return s
            Return XperiosLanguage.GetLanguageString("MinimumAgeForContactInfo", "Minimum Age For Contact Info")
        End Get
    End Property

    Public ReadOnly Property MinimumAgeForContactInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinimumAgeForContactInfo")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property WriteOffLimit As Decimal Implements ILKConfigurationViewModel.WriteOffLimit
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1
            ' The literal 1 returned by the guard widens to Decimal 1, which
            ' WriteOffLimit_Formatted then shows as one unit of the current currency.
            Return LKConfigurationModel.WriteOffLimit
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property WriteOffLimit_Formatted As String
        Get
            Dim s As String = ""
            ' A formatted value from user code takes precedence, following the same
            ' override-then-default pattern as the captions.
            If UserGetFormattedValue("WriteOffLimit", s) Then Return s
            ' {0:c} uses the current culture's currency settings. For example, 1234.5 gives
            ' "£1,234.50" under en-GB and "$1,234.50" under en-US, so the text changes with the
            ' thread culture.
            Return String.Format("{0:c}", WriteOffLimit)
        End Get
    End Property

    Public ReadOnly Property WriteOffLimit_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("WriteOffLimit", s) Then Return s
            Return XperiosLanguage.GetLanguageString("WriteOffLimit", "Write Off Limit")
        End Get
    End Property

    Public ReadOnly Property WriteOffLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WriteOffLimit")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Decimal equality with 0 is exact: 0 or 0.00 hides the field, while 0.01
                    ' shows it. In design mode the value is 1, so the field stays visible when no
                    ' rule is set.
                    If WriteOffLimit = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property CreditsRequireAuthorisation As Boolean Implements ILKConfigurationViewModel.CreditsRequireAuthorisation
        Get
            ' This getter only reports the stored authorisation flag; nothing in this class acts
            ' on it.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.CreditsRequireAuthorisation
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property CreditsRequireAuthorisation_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("CreditsRequireAuthorisation", s) Then Return s
            Return XperiosLanguage.GetLanguageString("CreditsRequireAuthorisation", "Credits Require Authorisation")
        End Get
    End Property

    Public ReadOnly Property CreditsRequireAuthorisation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreditsRequireAuthorisation")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property AutoGenerateRefunds As Boolean Implements ILKConfigurationViewModel.AutoGenerateRefunds
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.AutoGenerateRefunds
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property AutoGenerateRefunds_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AutoGenerateRefunds", s) Then Return s
            Return XperiosLanguage.GetLanguageString("AutoGenerateRefunds", "Auto Generate Refunds")
        End Get
    End Property

    Public ReadOnly Property AutoGenerateRefunds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AutoGenerateRefunds")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property UseGenre As Boolean Implements ILKConfigurationViewModel.UseGenre
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            ' UseGenre follows the flag pattern: False under the guard, otherwise the model value,
            ' with visibility set only by the user-code rule.
            Return LKConfigurationModel.UseGenre
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UseGenre_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UseGenre", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UseGenre", "Use Genre")
        End Get
    End Property

    Public ReadOnly Property UseGenre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseGenre")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property UsePupilExams As Boolean Implements ILKConfigurationViewModel.UsePupilExams
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UsePupilExams
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UsePupilExams_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UsePupilExams", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UsePupilExams", "Use Pupil Exams")
        End Get
    End Property

    Public ReadOnly Property UsePupilExams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UsePupilExams")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property UseTeacherContracts As Boolean Implements ILKConfigurationViewModel.UseTeacherContracts
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseTeacherContracts
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UseTeacherContracts_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UseTeacherContracts", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UseTeacherContracts", "Use Teacher Contracts")
        End Get
    End Property

    Public ReadOnly Property UseTeacherContracts_Visible As Boolean
        Get
            ' Notspecified shows the field even when UseTeacherContracts is False, so a
            ' switched-off feature still appears with its switch off.
            Select Case UserCodeCheckVisibility("UseTeacherContracts")
                Case = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property UseLocalAuthority As Boolean Implements ILKConfigurationViewModel.UseLocalAuthority
        Get
            ' Guarded read of the local-authority flag. Because of the Implements clause, code
            ' holding only an ILKConfigurationViewModel reads this same getter.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseLocalAuthority
        End Get
    End Property

#Region " user properties "
    Public ReadOnly Property UseLocalAuthority_Label As String
        Get
            Dim s As String = ""
            ' Caption lookup for the local-authority setting, with "Use Local Authority" passed as
            ' the English caption when no override is found.
            If UserGetLabelDsc("UseLocalAuthority", s) Then Return s
            Return XperiosLanguage.GetLanguageString("UseLocalAuthority", "Use Local Authority")
        End Get
    End Property

#End Region

#End Region

End Class
