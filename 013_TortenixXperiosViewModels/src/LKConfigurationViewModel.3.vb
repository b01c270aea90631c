' Presents a configuration record for display as read-only properties, where each setting has up
' to four parts: the raw value, a _Formatted display string, a _Label caption and a _Visible flag.
' Raw-value getters read Me.LKConfigurationModel. They return a fixed default when
' Bootstrapper.IsDesignMode is set or the model is Nothing, so no getter dereferences a missing
' model. Label, format and visibility getters first call the user hooks UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility, keyed by the property name string, and use
' the built-in rule only when the hook declines. Nothing is cached, so every read recomputes its
' result from the current model.
Imports System.Net.Http
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Interfaces

Partial Public Class LKConfigurationViewModel
    Inherits LKBaseViewModel
    Implements ILKConfigurationViewModel

#Region "Properties"

#Region "UseLocalAuthority Property"
    ''' <summary>
    ''' Visibility here comes only from the hook result, not from any stored value, so
    ''' UseLocalAuthority shows by default. The key string must match the hook's configuration key.
    ''' Renaming the property without changing the string drops any customisation without raising an
    ''' error.
    ''' </summary>
    Public ReadOnly Property UseLocalAuthority_Visible As Boolean
        Get

            ' UserCodeCheckVisibility returns a CheckVisibilityEnum. Hide and Show are explicit
            ' overrides, and Notspecified means no rule exists, which falls through to the
            ' built-in default.
            Select Case UserCodeCheckVisibility("UseLocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' Reached only when the hook returns an enum value other than the three handled above.
            ' Such a value hides the field rather than showing it.
            Return False
        End Get
    End Property
#End Region

#Region "UseVAT Property"
    ''' <summary>
    ''' Implements the interface member, so consumers typed as ILKConfigurationViewModel see only
    ''' this raw value, not the _Label or _Visible companions. The design-mode test runs before the
    ''' null test, so design mode never touches the model at all.
    ''' </summary>
    Public ReadOnly Property UseVAT As Boolean Implements ILKConfigurationViewModel.UseVAT
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' No model loaded yet: VAT reads as off instead of throwing a NullReferenceException.
            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.UseVAT

        End Get
    End Property

    ''' <summary>
    ''' Caption resolution in two stages. The first is a user-defined label from the hook, and the
    ''' second is the language lookup. An empty user label still wins if the hook reports True.
    ''' </summary>
    Public ReadOnly Property UseVAT_Label As String
        Get

            Dim FormattedValue As String = ""
            ' FormattedValue starts as "" and is returned only when the hook reports True. Its
            ' contents are ignored when the hook returns False.
            If UserGetLabelDsc("UseVAT", FormattedValue) = True Then Return FormattedValue

            ' The property name doubles as the language key, and the second argument is the
            ' English text passed alongside it. Changing either one changes what appears when no
            ' user label exists.
            Return XperiosLanguage.GetLanguageString("UseVAT", "Use VAT")
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified whether VAT is on or off. Unlike the integer settings further down,
    ''' boolean settings have no value-based hiding rule.
    ''' </summary>
    Public ReadOnly Property UseVAT_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UseVAT")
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
#End Region

#Region "UseFSM Property"
    ''' <summary>
    ''' Same guard order as UseVAT: design mode first, then a missing model. Both yield False.
    ''' </summary>
    Public ReadOnly Property UseFSM As Boolean Implements ILKConfigurationViewModel.UseFSM
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.UseFSM

        End Get
    End Property

    ''' <summary>
    ''' Uses the key "UseFSM" for both the user label hook and the language lookup, so one key
    ''' drives both customisation paths.
    ''' </summary>
    Public ReadOnly Property UseFSM_Label As String
        Get

            Dim FormattedValue As String = ""
            If UserGetLabelDsc("UseFSM", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("UseFSM", "Use FSM")
        End Get
    End Property

    ''' <summary>
    ''' Independent of UseFSM's value. A False setting still shows its field unless a hook returns
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property UseFSM_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UseFSM")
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
#End Region

#Region "UsePupilPremium Property"
    ''' <summary>
    ''' Returns the model's flag unchanged. There is no conversion and no caching, so a later change
    ''' in the model shows on the next read.
    ''' </summary>
    Public ReadOnly Property UsePupilPremium As Boolean Implements ILKConfigurationViewModel.UsePupilPremium
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.UsePupilPremium

        End Get
    End Property

    ''' <summary>
    ''' Falls back to "Use Pupil Premium" through the language lookup when the hook supplies
    ''' nothing.
    ''' </summary>
    Public ReadOnly Property UsePupilPremium_Label As String
        Get

            Dim FormattedValue As String = ""
            If UserGetLabelDsc("UsePupilPremium", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("UsePupilPremium", "Use Pupil Premium")
        End Get
    End Property

    ''' <summary>
    ''' Keyed "UsePupilPremium". Customisation is per field name, not per value.
    ''' </summary>
    Public ReadOnly Property UsePupilPremium_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UsePupilPremium")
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
#End Region

#Region "SiblingDiscountType Property"
    ''' <summary>
    ''' Single-letter code held as a String. Both fallbacks return "N", so design mode and a missing
    ''' model format as "None". Only the model path can produce Nothing, which the formatter below
    ''' guards against.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType As String Implements ILKConfigurationViewModel.SiblingDiscountType
        Get
            If Bootstrapper.IsDesignMode Then Return "N"

            If Me.LKConfigurationModel Is Nothing Then Return "N"

            Return Me.LKConfigurationModel.SiblingDiscountType

        End Get
    End Property

    ''' <summary>
    ''' Turns the stored code into display text unless a user-format hook overrides it. For example,
    ''' "P" gives "Percentage Discount", "V" gives "Value Discount", and an unlisted code such as
    ''' "X" gives "".
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_Formatted As String

        Get

            Dim FormattedValue As String = ""
            ' A hook result replaces the built-in mapping completely, including the empty-string
            ' cases below.
            If UserGetFormattedValue("SiblingDiscountType", FormattedValue) = True Then Return FormattedValue

            ' A Nothing code returns "" here before the Select is reached.
            If Me.SiblingDiscountType Is Nothing Then Return ""

            ' Only the three exact codes are mapped, and every other string falls to Case Else.
            ' Adding a new code in the model needs a new Case here, or it displays as blank.
            Select Case Me.SiblingDiscountType
                Case "N"
                    Return "None"
                Case "P"
                    Return "Percentage Discount"
                Case "V"
                    Return "Value Discount"
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    Public ReadOnly Property SiblingDiscountType_Label As String
        Get

            Dim FormattedValue As String = ""
            If UserGetLabelDsc("SiblingDiscountType", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the boolean fields, this one can hide itself based on its value when no hook rule
    ''' exists.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The VB '=' operator treats Nothing as equal to "", so both a Nothing code
                    ' and an empty code hide the field under Notspecified. An unknown code such as
                    ' "X" stays visible even though its _Formatted text is "".
                    If (Me.SiblingDiscountType = "") Then Return False
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Governs the "None" choice on its own, keyed "SiblingDiscountType_None". Each option can be
    ''' hidden separately, and none depends on which code is currently stored.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_None_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SiblingDiscountType_None")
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
    ''' Keyed "SiblingDiscountType_PercentageDiscount". This string must match the hook's
    ''' configuration key, not the "P" code itself.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_PercentageDiscount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SiblingDiscountType_PercentageDiscount")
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
    ''' Visibility for the "V" option. Under Notspecified it shows whatever the current code is.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_ValueDiscount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SiblingDiscountType_ValueDiscount")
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
#End Region

#Region "SiblingDiscount Property"
    ''' <summary>
    ''' Single-precision amount. The fallback of 1, rather than 0, keeps SiblingDiscount_Visible
    ''' true in design mode and when no model is loaded.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount As Single Implements ILKConfigurationViewModel.SiblingDiscount
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.LKConfigurationModel Is Nothing Then Return 1

            Return Me.LKConfigurationModel.SiblingDiscount

        End Get
    End Property

    ''' <summary>
    ''' Raw number as text, with no percent sign or currency added whichever discount type is
    ''' chosen. A user-format hook can supply a richer string.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get

            Dim FormattedValue As String = ""
            If UserGetFormattedValue("SiblingDiscount", FormattedValue) = True Then Return FormattedValue

            ' String.Format uses the current culture, so 2.5 renders as "2.5" under a dot-decimal
            ' culture and as "2,5" under a comma-decimal one. The Single passes through without
            ' rounding control.
            Return String.Format("{0}", Me.SiblingDiscount)

        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_Label As String
        Get

            Dim FormattedValue As String = ""
            ' The label comes from the hook or from the language lookup keyed "SiblingDiscount".
            ' The current amount does not affect it.
            If UserGetLabelDsc("SiblingDiscount", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Single widens to Double and is compared exactly, so only a stored 0
                    ' hides the field. A value such as 0.001 still shows it.
                    If (Me.SiblingDiscount = 0.0) Then Return False
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ApplySiblingDiscountToFirstSibling Property"
    ''' <summary>
    ''' Flag read straight from the model. False when there is no model or in design mode.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountToFirstSibling As Boolean Implements ILKConfigurationViewModel.ApplySiblingDiscountToFirstSibling
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.ApplySiblingDiscountToFirstSibling

        End Get
    End Property

    ''' <summary>
    ''' Language key and property name are the same string. Both must change together to keep
    ''' existing translations.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Label As String
        Get

            Dim FormattedValue As String = ""
            If UserGetLabelDsc("ApplySiblingDiscountToFirstSibling", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("ApplySiblingDiscountToFirstSibling", "Apply Sibling Discount To First Sibling")
        End Get
    End Property

    ''' <summary>
    ''' Always shown under Notspecified. The field stays visible even when SiblingDiscount is 0 and
    ''' that field is hidden.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplySiblingDiscountToFirstSibling")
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
#End Region

#Region "ApplySiblingDiscountAcrossAll Property"
    ''' <summary>
    ''' Interface-visible raw flag with the usual two-stage fallback to False.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossAll As Boolean Implements ILKConfigurationViewModel.ApplySiblingDiscountAcrossAll
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.ApplySiblingDiscountAcrossAll

        End Get
    End Property

    ''' <summary>
    ''' Caption "Apply Sibling Discount Across All" unless the hook or the language lookup supplies
    ''' another.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossAll_Label As String
        Get

            Dim FormattedValue As String = ""
            If UserGetLabelDsc("ApplySiblingDiscountAcrossAll", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossAll", "Apply Sibling Discount Across All")
        End Get
    End Property

    ''' <summary>
    ''' No link to the other ApplySiblingDiscount flags. Each flag's visibility is decided
    ''' separately by its own key.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossAll_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossAll")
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
#End Region

#Region "ApplySiblingDiscountAcrossGroupsAndTuition Property"
    ''' <summary>
    ''' Returns the combined groups-and-tuition flag. It is a separate model member from the
    ''' groups-only and tuition-only flags below, and nothing here keeps them consistent.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossGroupsAndTuition As Boolean Implements ILKConfigurationViewModel.ApplySiblingDiscountAcrossGroupsAndTuition
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.ApplySiblingDiscountAcrossGroupsAndTuition

        End Get
    End Property

    ''' <summary>
    ''' The key is the full property name, so it is distinct from the
    ''' "ApplySiblingDiscountAcrossGroups" key.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossGroupsAndTuition_Label As String
        Get

            Dim FormattedValue As String = ""
            If UserGetLabelDsc("ApplySiblingDiscountAcrossGroupsAndTuition", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossGroupsAndTuition", "Apply Sibling Discount Across Groups And Tuition")
        End Get
    End Property

    ''' <summary>
    ''' Hook key "ApplySiblingDiscountAcrossGroupsAndTuition". Shown by default.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossGroupsAndTuition_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossGroupsAndTuition")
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
#End Region

#Region "ApplySiblingDiscountAcrossGroups Property"
    ''' <summary>
    ''' Same null and design-mode guards as the other booleans. Returns False before a model exists.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossGroups As Boolean Implements ILKConfigurationViewModel.ApplySiblingDiscountAcrossGroups
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.ApplySiblingDiscountAcrossGroups

        End Get
    End Property

    Public ReadOnly Property ApplySiblingDiscountAcrossGroups_Label As String
        Get

            Dim FormattedValue As String = ""
            ' A user label, when the hook reports True, overrides the language text for this field
            ' only.
            If UserGetLabelDsc("ApplySiblingDiscountAcrossGroups", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossGroups", "Apply Sibling Discount Across Groups")
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified whether the flag is True or False.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossGroups_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossGroups")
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
#End Region

#Region "ApplySiblingDiscountAcrossTuition Property"
    ''' <summary>
    ''' Reads the tuition-only flag from the model unchanged.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossTuition As Boolean Implements ILKConfigurationViewModel.ApplySiblingDiscountAcrossTuition
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.ApplySiblingDiscountAcrossTuition

        End Get
    End Property

    Public ReadOnly Property ApplySiblingDiscountAcrossTuition_Label As String
        Get

            Dim FormattedValue As String = ""
            ' Hook key "ApplySiblingDiscountAcrossTuition"; the language text is used when the
            ' hook declines.
            If UserGetLabelDsc("ApplySiblingDiscountAcrossTuition", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuition", "Apply Sibling Discount Across Tuition")
        End Get
    End Property

    ''' <summary>
    ''' Value-independent visibility. Only a Hide result from the hook removes it.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossTuition_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossTuition")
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
#End Region

#Region "ApplySiblingDiscountsAcrossResources Property"
    ''' <summary>
    ''' Note the plural "Discounts" in this member and key. Lookups using the singular form will not
    ''' match it.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountsAcrossResources As Boolean Implements ILKConfigurationViewModel.ApplySiblingDiscountsAcrossResources
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.ApplySiblingDiscountsAcrossResources

        End Get
    End Property

    Public ReadOnly Property ApplySiblingDiscountsAcrossResources_Label As String
        Get

            Dim FormattedValue As String = ""
            ' Key spelled "ApplySiblingDiscountsAcrossResources", matching the property name
            ' exactly.
            If UserGetLabelDsc("ApplySiblingDiscountsAcrossResources", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("ApplySiblingDiscountsAcrossResources", "Apply Sibling Discounts Across Resources")
        End Get
    End Property

    ''' <summary>
    ''' Shown by default. Hidden only when the hook returns Hide or an unhandled enum value.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountsAcrossResources_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ApplySiblingDiscountsAcrossResources")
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
#End Region

#Region "CalculationOrder Property"
    ''' <summary>
    ''' Integer code for the calculation order. The fallback of 1 keeps the field visible in design
    ''' mode and without a model, whereas a model value of 0 hides it.
    ''' </summary>
    Public ReadOnly Property CalculationOrder As Integer Implements ILKConfigurationViewModel.CalculationOrder
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.LKConfigurationModel Is Nothing Then Return 1

            Return Me.LKConfigurationModel.CalculationOrder

        End Get
    End Property

    ''' <summary>
    ''' Maps the integer to one of three option captions, unless a user-format hook answers first.
    ''' </summary>
    Public ReadOnly Property CalculationOrder_Formatted As String
        Get

            Dim FormattedValue As String = ""
            If UserGetFormattedValue("CalculationOrder", FormattedValue) = True Then Return FormattedValue

            ' The integer is compared with the enum members by their underlying values, so the
            ' Integer property and the enum must stay numerically in step. A stored value matching
            ' no member, such as 0, gives "".
            Select Case Me.CalculationOrder
                Case LKConfigurationModel.CalculationOrderEnum.IUSMRBD
                    Return "Option 1"
                Case LKConfigurationModel.CalculationOrderEnum.IURBSMD
                    Return "Option 2"
                Case LKConfigurationModel.CalculationOrderEnum.IRBSMUD
                    Return "Option 3"
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    Public ReadOnly Property CalculationOrder_Label As String
        Get

            Dim FormattedValue As String = ""
            If UserGetLabelDsc("CalculationOrder", FormattedValue) = True Then Return FormattedValue

            ' Caption "Calculation Order" by default. The selected option has no effect on the
            ' label.
            Return XperiosLanguage.GetLanguageString("CalculationOrder", "Calculation Order")
        End Get
    End Property

    Public ReadOnly Property CalculationOrder_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("CalculationOrder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero counts as "not set" and hides the field under Notspecified. Any
                    ' non-zero value shows it, even one that _Formatted renders as "".
                    If (Me.CalculationOrder = 0) Then Return False
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each CalculationOrder option has its own key formed from the property name, an underscore
    ''' and the enum member name. Renaming an enum member therefore also means updating these
    ''' strings.
    ''' </summary>
    Public ReadOnly Property CalculationOrder_IUSMRBD_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("CalculationOrder_IUSMRBD")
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
    ''' Visibility of the second option. Like its siblings, it ignores the current CalculationOrder
    ''' value.
    ''' </summary>
    Public ReadOnly Property CalculationOrder_IURBSMD_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("CalculationOrder_IURBSMD")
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
    ''' Key "CalculationOrder_IRBSMUD". Shown unless a hook rule says otherwise.
    ''' </summary>
    Public ReadOnly Property CalculationOrder_IRBSMUD_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("CalculationOrder_IRBSMUD")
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
#End Region

#Region "EducationSystem Property"
    ''' <summary>
    ''' Integer code for the education system. The fallback is 1 in design mode and without a model,
    ''' so the visibility rule below shows it.
    ''' </summary>
    Public ReadOnly Property EducationSystem As Integer Implements ILKConfigurationViewModel.EducationSystem
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.LKConfigurationModel Is Nothing Then Return 1

            Return Me.LKConfigurationModel.EducationSystem

        End Get
    End Property

    ''' <summary>
    ''' Converts the stored integer to a country-style caption through the enum members. A
    ''' user-format hook takes precedence.
    ''' </summary>
    Public ReadOnly Property EducationSystem_Formatted As String
        Get

            Dim FormattedValue As String = ""
            If UserGetFormattedValue("EducationSystem", FormattedValue) = True Then Return FormattedValue

            ' Five mapped values. For example, the value of EducationSystemEnum.NI displays as
            ' "Northern Ireland", not as its member name, and any unmapped integer gives "".
            Select Case Me.EducationSystem
                Case LKConfigurationModel.EducationSystemEnum.English
                    Return "English"
                Case LKConfigurationModel.EducationSystemEnum.Scottish
                    Return "Scottish"
                Case LKConfigurationModel.EducationSystemEnum.Eire
                    Return "Eire"
                Case LKConfigurationModel.EducationSystemEnum.USA
                    Return "USA"
                Case LKConfigurationModel.EducationSystemEnum.NI
                    Return "Northern Ireland"
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    Public ReadOnly Property EducationSystem_Label As String
        Get

            Dim FormattedValue As String = ""
            ' Label hook keyed "EducationSystem", then the language lookup with "Education
            ' System".
            If UserGetLabelDsc("EducationSystem", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("EducationSystem", "Education System")
        End Get
    End Property

    Public ReadOnly Property EducationSystem_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EducationSystem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The same zero-means-unset rule as CalculationOrder. A model value of 0 hides
                    ' the field unless the hook returns Show.
                    If (Me.EducationSystem = 0) Then Return False
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option keys for EducationSystem follow the "EducationSystem_" plus member-name pattern,
    ''' so the view can hide individual choices.
    ''' </summary>
    Public ReadOnly Property EducationSystem_English_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EducationSystem_English")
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
    ''' Scottish option visibility. It is independent of which system is selected.
    ''' </summary>
    Public ReadOnly Property EducationSystem_Scottish_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EducationSystem_Scottish")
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
    ''' Eire option. Shown by default under Notspecified.
    ''' </summary>
    Public ReadOnly Property EducationSystem_Eire_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EducationSystem_Eire")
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
    ''' USA option. Hidden only through the hook.
    ''' </summary>
    Public ReadOnly Property EducationSystem_USA_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EducationSystem_USA")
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
    ''' Key uses the member name "NI", not the display text "Northern Ireland".
    ''' </summary>
    Public ReadOnly Property EducationSystem_NI_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EducationSystem_NI")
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
#End Region

#Region "UseMedicalNotes Property"
    ''' <summary>
    ''' Boolean read from the model. Defaults to False with no model or in design mode.
    ''' </summary>
    Public ReadOnly Property UseMedicalNotes As Boolean Implements ILKConfigurationViewModel.UseMedicalNotes
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.UseMedicalNotes

        End Get
    End Property

    ''' <summary>
    ''' The language fallback text is "Use Medical Notes".
    ''' </summary>
    Public ReadOnly Property UseMedicalNotes_Label As String
        Get

            Dim FormattedValue As String = ""
            If UserGetLabelDsc("UseMedicalNotes", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("UseMedicalNotes", "Use Medical Notes")
        End Get
    End Property

    ''' <summary>
    ''' Value-independent. Shown unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property UseMedicalNotes_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UseMedicalNotes")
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
#End Region

#Region "UseSpecialAccess Property"
    ''' <summary>
    ''' Guard order matches the other getters, so design mode never reads the model.
    ''' </summary>
    Public ReadOnly Property UseSpecialAccess As Boolean Implements ILKConfigurationViewModel.UseSpecialAccess
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.UseSpecialAccess

        End Get
    End Property

    Public ReadOnly Property UseSpecialAccess_Label As String
        Get

            Dim FormattedValue As String = ""
            ' The hook's label, when supplied, replaces the language text entirely.
            If UserGetLabelDsc("UseSpecialAccess", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("UseSpecialAccess", "Use Special Access")
        End Get
    End Property

    ''' <summary>
    ''' Key "UseSpecialAccess". Shown under Notspecified.
    ''' </summary>
    Public ReadOnly Property UseSpecialAccess_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UseSpecialAccess")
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
#End Region

#Region "UseShareInfo Property"
    ''' <summary>
    ''' Straight pass-through of the model flag.
    ''' </summary>
    Public ReadOnly Property UseShareInfo As Boolean Implements ILKConfigurationViewModel.UseShareInfo
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.UseShareInfo

        End Get
    End Property

    Public ReadOnly Property UseShareInfo_Label As String
        Get

            Dim FormattedValue As String = ""
            ' Caption from the hook, else the language lookup keyed "UseShareInfo".
            If UserGetLabelDsc("UseShareInfo", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("UseShareInfo", "Use Share Info")
        End Get
    End Property

    ''' <summary>
    ''' Visibility does not depend on the UseShareInfo value.
    ''' </summary>
    Public ReadOnly Property UseShareInfo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UseShareInfo")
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
#End Region

#Region "UseInterest Property"
    ''' <summary>
    ''' False unless a model is loaded outside design mode and its flag is set.
    ''' </summary>
    Public ReadOnly Property UseInterest As Boolean Implements ILKConfigurationViewModel.UseInterest
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If Me.LKConfigurationModel Is Nothing Then Return False

            Return Me.LKConfigurationModel.UseInterest

        End Get
    End Property

    Public ReadOnly Property UseInterest_Label As String
        Get

            Dim FormattedValue As String = ""
            ' Label hook keyed "UseInterest".
            If UserGetLabelDsc("UseInterest", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("UseInterest", "Use Interest")
        End Get
    End Property

    ''' <summary>
    ''' Shown by default. An unhandled enum value from the hook hides it.
    ''' </summary>
    Public ReadOnly Property UseInterest_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("UseInterest")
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
#End Region

#Region "EducationMode Property"
    ''' <summary>
    ''' Integer mode code with the same fallback of 1 used by the other integer settings.
    ''' </summary>
    Public ReadOnly Property EducationMode As Integer Implements ILKConfigurationViewModel.EducationMode
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.LKConfigurationModel Is Nothing Then Return 1

            Return Me.LKConfigurationModel.EducationMode

        End Get
    End Property

    ''' <summary>
    ''' Maps the integer through EducationModeEnum to one of three captions. For example, the value
    ''' of ChildMode gives "Child Mode", and an unmapped value gives "".
    ''' </summary>
    Public ReadOnly Property EducationMode_Formatted As String
        Get

            Dim FormattedValue As String = ""
            If UserGetFormattedValue("EducationMode", FormattedValue) = True Then Return FormattedValue

            ' Compared with the enum by underlying value, so the model's Integer and
            ' EducationModeEnum must stay numerically aligned.
            Select Case Me.EducationMode
                Case LKConfigurationModel.EducationModeEnum.MixedMode
                    Return "Mixed Mode"
                Case LKConfigurationModel.EducationModeEnum.AdultMode
                    Return "Adult Mode"
                Case LKConfigurationModel.EducationModeEnum.ChildMode
                    Return "Child Mode"
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    Public ReadOnly Property EducationMode_Label As String
        Get

            Dim FormattedValue As String = ""
            If UserGetLabelDsc("EducationMode", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("EducationMode", "Education Mode")
        End Get
    End Property

    Public ReadOnly Property EducationMode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EducationMode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero mode hides the field when no hook rule exists. The default of 1 keeps
                    ' it visible before a model loads.
                    If (Me.EducationMode = 0) Then Return False
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Option key "EducationMode_MixedMode". Each mode can be hidden separately.
    ''' </summary>
    Public ReadOnly Property EducationMode_MixedMode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EducationMode_MixedMode")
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
    ''' Adult mode option. Its visibility ignores the current mode.
    ''' </summary>
    Public ReadOnly Property EducationMode_AdultMode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EducationMode_AdultMode")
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
    ''' Child mode option. Shown under Notspecified.
    ''' </summary>
    Public ReadOnly Property EducationMode_ChildMode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("EducationMode_ChildMode")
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
#End Region

#Region "StartAcademicYearMonth Property"
    ''' <summary>
    ''' Month number passed through as stored, with no range check here. The default of 1 applies in
    ''' design mode and when no model is loaded. Only a label companion accompanies it in this file.
    ''' </summary>
    Public ReadOnly Property StartAcademicYearMonth As Integer Implements ILKConfigurationViewModel.StartAcademicYearMonth
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.LKConfigurationModel Is Nothing Then Return 1

            Return Me.LKConfigurationModel.StartAcademicYearMonth

        End Get
    End Property

    Public ReadOnly Property StartAcademicYearMonth_Label As String
        Get

            Dim FormattedValue As String = ""
            ' Label hook keyed "StartAcademicYearMonth", then the language lookup.
            If UserGetLabelDsc("StartAcademicYearMonth", FormattedValue) = True Then Return FormattedValue

            Return XperiosLanguage.GetLanguageString("StartAcademicYearMonth", "Start Academic Year Month")
        End Get
    End Property
#End Region

#End Region


End Class
