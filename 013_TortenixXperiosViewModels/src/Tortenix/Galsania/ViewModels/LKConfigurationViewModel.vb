Imports Tortenix.Xperios.ViewModels
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Text.Json.Serialization
Imports System.Text.Json
Imports System.Transactions
Imports Microsoft.VisualBasic
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class LKConfigurationViewModel
    Inherits LKBaseViewModel
    Implements ILKConfigurationViewModel


#Region "Properties"
    ''' <summary>
    ''' Returns the RequestConsentToShareToPartners Field
    ''' </summary>
    Public ReadOnly Property RequestConsentToShareToPartners() As Boolean Implements ILKConfigurationViewModel.RequestConsentToShareToPartners
        Get
            ' Design mode returns a fixed False so the designer never touches LKConfigurationModel
            ' or the data layer.
            If Bootstrapper.IsDesignMode Then Return False
            ' Before a configuration has been loaded, the setting reads as False rather than
            ' failing. An unloaded model therefore looks the same as a switched-off option.
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.RequestConsentToShareToPartners
        End Get
    End Property
    ''' <summary>
    ''' Returns the RequestConsentToShareToPartners Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property RequestConsentToShareToPartners_Label() As String
        Get
            ' labelText starts empty. Whatever UserGetLabelDsc leaves in it is used only when that
            ' call returns True.
            Dim labelText As String = ""
            ' A user-defined label takes priority. The language file is consulted only when no
            ' user label is reported for this key.
            If Not UserGetLabelDsc("RequestConsentToShareToPartners", labelText) Then
                ' The key passed here must stay identical to the one given to UserGetLabelDsc and
                ' UserCodeCheckVisibility. Renaming it separates the setting from existing user
                ' labels, translations and visibility rules. The second argument is the English
                ' text used when the language file has no entry.
                labelText = GalsaniaLanguage.GetLanguageString("RequestConsentToShareToPartners", "Request Consent To Share To Partners")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the RequestConsentToShareToPartners Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property RequestConsentToShareToPartners_Visible() As Boolean
        Get
            ' The visibility rule is looked up under the same key as the label, so one key governs
            ' both the caption and whether the input is shown.
            Select Case UserCodeCheckVisibility("RequestConsentToShareToPartners")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For a Boolean setting, Notspecified always shows the field whatever its
                    ' value. There is no empty state to hide, unlike the string and integer
                    ' settings further down.
                    Return True ' Generally Non Mandatory - Always Shown
                ' Any result other than Hide, Show or Notspecified hides the field, so a new enum
                ' value defaults to hidden until a case is added.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent1 Field
    ''' </summary>
    Public ReadOnly Property PupilConsent1() As Boolean Implements ILKConfigurationViewModel.PupilConsent1
        Get
            ' As with the other Boolean settings, design mode and a missing model both give False,
            ' so the consent box appears unticked.
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.PupilConsent1
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent1 Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property PupilConsent1_Label() As String
        Get
            Dim labelText As String = ""
            ' The lookup order is the user label first, then the language file, then the built-in
            ' English text.
            If Not UserGetLabelDsc("PupilConsent1", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("PupilConsent1", "Pupil Consent 1")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the PupilConsent1 Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property PupilConsent1_Visible() As Boolean
        Get
            ' The consent fields follow the same visibility rule. An explicit Hide or Show wins,
            ' and otherwise the field is shown.
            Select Case UserCodeCheckVisibility("PupilConsent1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A consent left unconfigured is still displayed, so the user can see and
                    ' change it.
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent2 Field
    ''' </summary>
    Public ReadOnly Property PupilConsent2() As Boolean Implements ILKConfigurationViewModel.PupilConsent2
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.PupilConsent2
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent2 Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property PupilConsent2_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilConsent2", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("PupilConsent2", "Pupil Consent 2")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the PupilConsent2 Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property PupilConsent2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent3 Field
    ''' </summary>
    Public ReadOnly Property PupilConsent3() As Boolean Implements ILKConfigurationViewModel.PupilConsent3
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.PupilConsent3
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent3 Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property PupilConsent3_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilConsent3", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("PupilConsent3", "Pupil Consent 3")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the PupilConsent3 Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property PupilConsent3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent4 Field
    ''' </summary>
    Public ReadOnly Property PupilConsent4() As Boolean Implements ILKConfigurationViewModel.PupilConsent4
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.PupilConsent4
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent4 Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property PupilConsent4_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilConsent4", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("PupilConsent4", "Pupil Consent 4")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the PupilConsent4 Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property PupilConsent4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent5 Field
    ''' </summary>
    Public ReadOnly Property PupilConsent5() As Boolean Implements ILKConfigurationViewModel.PupilConsent5
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.PupilConsent5
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent5 Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property PupilConsent5_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilConsent5", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("PupilConsent5", "Pupil Consent 5")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the PupilConsent5 Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property PupilConsent5_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent6 Field
    ''' </summary>
    Public ReadOnly Property PupilConsent6() As Boolean Implements ILKConfigurationViewModel.PupilConsent6
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.PupilConsent6
        End Get
    End Property
    ''' <summary>
    ''' Returns the PupilConsent6 Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property PupilConsent6_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilConsent6", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("PupilConsent6", "Pupil Consent 6")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the PupilConsent6 Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property PupilConsent6_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the UseTeacherTravelAllowance Field
    ''' </summary>
    Public ReadOnly Property UseTeacherTravelAllowance() As Boolean Implements ILKConfigurationViewModel.UseTeacherTravelAllowance
        Get
            ' Allowance switches read False when there is no model, which the caller cannot tell
            ' apart from the allowance being turned off.
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseTeacherTravelAllowance
        End Get
    End Property
    ''' <summary>
    ''' Returns the UseTeacherTravelAllowance Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property UseTeacherTravelAllowance_Label() As String
        Get
            Dim labelText As String = ""
            ' The key string doubles as the language-file key and the user-label key, so it must
            ' keep matching the property name used elsewhere.
            If Not UserGetLabelDsc("UseTeacherTravelAllowance", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("UseTeacherTravelAllowance", "Use Teacher Travel Allowance")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the UseTeacherTravelAllowance Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property UseTeacherTravelAllowance_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseTeacherTravelAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the switch regardless of whether the allowance is on or
                    ' off.
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the UseTeacherBreakAllowance Field
    ''' </summary>
    Public ReadOnly Property UseTeacherBreakAllowance() As Boolean Implements ILKConfigurationViewModel.UseTeacherBreakAllowance
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseTeacherBreakAllowance
        End Get
    End Property
    ''' <summary>
    ''' Returns the UseTeacherBreakAllowance Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property UseTeacherBreakAllowance_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("UseTeacherBreakAllowance", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("UseTeacherBreakAllowance", "Use Teacher Break Allowance")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the UseTeacherBreakAllowance Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property UseTeacherBreakAllowance_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseTeacherBreakAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the RequestBookerIsJnrPupil Field
    ''' </summary>
    Public ReadOnly Property RequestBookerIsJnrPupil() As Boolean Implements ILKConfigurationViewModel.RequestBookerIsJnrPupil
        Get
            ' Returns False in design mode and when the model is missing, the same as an unset
            ' option.
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.RequestBookerIsJnrPupil
        End Get
    End Property
    ''' <summary>
    ''' Returns the RequestBookerIsJnrPupil Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property RequestBookerIsJnrPupil_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("RequestBookerIsJnrPupil", labelText) Then
                ' The fallback text is only used when neither a user label nor a language entry
                ' exists for this key.
                labelText = GalsaniaLanguage.GetLanguageString("RequestBookerIsJnrPupil", "Request Booker Is Jnr Pupil")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the RequestBookerIsJnrPupil Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property RequestBookerIsJnrPupil_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestBookerIsJnrPupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the ShowIncomeOnPayClaim Field
    ''' </summary>
    Public ReadOnly Property ShowIncomeOnPayClaim() As Boolean Implements ILKConfigurationViewModel.ShowIncomeOnPayClaim
        Get
            ' The model is read on every access with no caching, so a replaced model is reflected
            ' the next time the property is read.
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.ShowIncomeOnPayClaim
        End Get
    End Property
    ''' <summary>
    ''' Returns the ShowIncomeOnPayClaim Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property ShowIncomeOnPayClaim_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ShowIncomeOnPayClaim", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("ShowIncomeOnPayClaim", "Show Income On Pay Claim")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the ShowIncomeOnPayClaim Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property ShowIncomeOnPayClaim_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ShowIncomeOnPayClaim")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the DDMandateFormLink Field
    ''' </summary>
    Public ReadOnly Property DDMandateFormLink() As String Implements ILKConfigurationViewModel.DDMandateFormLink
        Get
            ' In design mode this returns a non-empty placeholder instead of an empty string. The
            ' designer then shows sample text, and the Notspecified rule in
            ' DDMandateFormLink_Visible keeps the field visible there.
            If Bootstrapper.IsDesignMode Then Return "(DDMandateFormLink Value)"
            ' Without a loaded model the same placeholder is returned. Because it is not "", the
            ' field stays visible under Notspecified even though no real link exists.
            If LKConfigurationModel Is Nothing Then Return "(DDMandateFormLink Value)"
            ' The model value is returned as stored and may be Nothing. Callers that use it as a
            ' link should allow for an empty or null result.
            Return LKConfigurationModel.DDMandateFormLink
        End Get
    End Property
    ''' <summary>
    ''' Returns the DDMandateFormLink Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property DDMandateFormLink_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("DDMandateFormLink", labelText) Then
                ' The English fallback keeps the "DDMandate" wording as written. The language file
                ' or a user label can supply different text.
                labelText = GalsaniaLanguage.GetLanguageString("DDMandateFormLink", "DDMandate Form Link")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the DDMandateFormLink Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property DDMandateFormLink_Visible() As Boolean
        Get
            ' This rule calls DDMandateFormLink rather than the model directly, so it inherits
            ' that property's design-mode and no-model placeholders.
            Select Case UserCodeCheckVisibility("DDMandateFormLink")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, a string setting is shown only when it holds text. VB's
                    ' "=" comparison treats Nothing the same as "", so both a null and an empty
                    ' link hide the field. A value of only spaces is not empty and keeps it
                    ' visible.
                    If Me.DDMandateFormLink = "" Then
                        Return False ' Hide - Not specified Value
                    Else
                        Return True ' Show if Not Mandatory but has a value
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the ApplySiblingDiscountAcrossTuitionInSchools Field
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInSchools() As Boolean Implements ILKConfigurationViewModel.ApplySiblingDiscountAcrossTuitionInSchools
        Get
            ' The two sibling-discount switches are independent. Each reads its own model field
            ' and neither affects the other's value or visibility.
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.ApplySiblingDiscountAcrossTuitionInSchools
        End Get
    End Property
    ''' <summary>
    ''' Returns the ApplySiblingDiscountAcrossTuitionInSchools Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInSchools_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ApplySiblingDiscountAcrossTuitionInSchools", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuitionInSchools", "Apply Sibling Discount Across Tuition In Schools")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the ApplySiblingDiscountAcrossTuitionInSchools Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInSchools_Visible() As Boolean
        Get
            ' This rule shows the switch when unconfigured, even though the discount itself may be
            ' off.
            Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossTuitionInSchools")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the ApplySiblingDiscountAcrossTuitionInCentres Field
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInCentres() As Boolean Implements ILKConfigurationViewModel.ApplySiblingDiscountAcrossTuitionInCentres
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.ApplySiblingDiscountAcrossTuitionInCentres
        End Get
    End Property
    ''' <summary>
    ''' Returns the ApplySiblingDiscountAcrossTuitionInCentres Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInCentres_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ApplySiblingDiscountAcrossTuitionInCentres", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuitionInCentres", "Apply Sibling Discount Across Tuition In Centres")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the ApplySiblingDiscountAcrossTuitionInCentres Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossTuitionInCentres_Visible() As Boolean
        Get
            ' Same rule as the schools variant, evaluated under its own key, so each can be hidden
            ' separately.
            Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossTuitionInCentres")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the DeliveryQuestionText Field
    ''' </summary>
    Public ReadOnly Property DeliveryQuestionText() As String Implements ILKConfigurationViewModel.DeliveryQuestionText
        Get
            ' This placeholder is non-empty on purpose, to match the visibility test below.
            ' Changing it to "" would hide the field in the designer and whenever the model is
            ' missing.
            If Bootstrapper.IsDesignMode Then Return "(DeliveryQuestionText Value)"
            If LKConfigurationModel Is Nothing Then Return "(DeliveryQuestionText Value)"
            Return LKConfigurationModel.DeliveryQuestionText
        End Get
    End Property
    ''' <summary>
    ''' Returns the DeliveryQuestionText Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property DeliveryQuestionText_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("DeliveryQuestionText", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("DeliveryQuestionText", "Delivery Question Text")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the DeliveryQuestionText Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property DeliveryQuestionText_Visible() As Boolean
        Get
            ' As with the mandate link, visibility depends on the current value through the
            ' DeliveryQuestionText property, not just on the configured rule.
            Select Case UserCodeCheckVisibility("DeliveryQuestionText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB treats Nothing and "" as equal here, so a missing question text and a
                    ' blank one both hide the field. Only a non-empty text shows it when no
                    ' explicit rule is set.
                    If Me.DeliveryQuestionText = "" Then
                        Return False ' Hide - Not specified Value
                    Else
                        Return True ' Show if Not Mandatory but has a value
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm1InvoiceDays Field
    ''' </summary>
    Public ReadOnly Property OrganisationTerm1InvoiceDays() As Integer Implements ILKConfigurationViewModel.OrganisationTerm1InvoiceDays
        Get
            ' The fallback is 1 rather than 0, so the field stays visible under Notspecified in
            ' the designer and when no model is loaded. A fallback of 0 would hide it in both
            ' cases.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKConfigurationModel Is Nothing Then Return 1
            ' The stored value is passed through unchecked. No range is enforced here, so zero or
            ' negative day counts reach the caller as they are.
            Return LKConfigurationModel.OrganisationTerm1InvoiceDays
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm1InvoiceDays Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property OrganisationTerm1InvoiceDays_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("OrganisationTerm1InvoiceDays", labelText) Then
                ' The per-term labels differ only in the term number inside the key. Keys
                ' "OrganisationTerm1InvoiceDays" to "OrganisationTerm6InvoiceDays" must each have
                ' their own language and user-label entries.
                labelText = GalsaniaLanguage.GetLanguageString("OrganisationTerm1InvoiceDays", "Organisation Term 1 Invoice Days")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the OrganisationTerm1InvoiceDays Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property OrganisationTerm1InvoiceDays_Visible() As Boolean
        Get
            ' This term's visibility depends only on its own value and rule. It is not limited by
            ' NoOfTerms, so with NoOfTerms 2 a Term 5 value of 10 is still shown.
            Select Case UserCodeCheckVisibility("OrganisationTerm1InvoiceDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For an Integer, "= Nothing" compares against 0. A term with 0 invoice days
                    ' is hidden when no rule is set, while 14 or even -1 is shown.
                    If Me.OrganisationTerm1InvoiceDays = Nothing Then
                        Return False ' Hide - Not specified Value
                    Else
                        Return True ' Show if Not Mandatory but has a value
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm2InvoiceDays Field
    ''' </summary>
    Public ReadOnly Property OrganisationTerm2InvoiceDays() As Integer Implements ILKConfigurationViewModel.OrganisationTerm2InvoiceDays
        Get
            ' Every term day count falls back to 1 for the same reason as Term 1: a non-zero
            ' fallback keeps the field visible under Notspecified.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKConfigurationModel Is Nothing Then Return 1
            Return LKConfigurationModel.OrganisationTerm2InvoiceDays
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm2InvoiceDays Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property OrganisationTerm2InvoiceDays_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("OrganisationTerm2InvoiceDays", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("OrganisationTerm2InvoiceDays", "Organisation Term 2 Invoice Days")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the OrganisationTerm2InvoiceDays Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property OrganisationTerm2InvoiceDays_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrganisationTerm2InvoiceDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Term 2 value of 0 hides the field when no rule exists, and any other value
                    ' shows it.
                    If Me.OrganisationTerm2InvoiceDays = Nothing Then
                        Return False ' Hide - Not specified Value
                    Else
                        Return True ' Show if Not Mandatory but has a value
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm3InvoiceDays Field
    ''' </summary>
    Public ReadOnly Property OrganisationTerm3InvoiceDays() As Integer Implements ILKConfigurationViewModel.OrganisationTerm3InvoiceDays
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKConfigurationModel Is Nothing Then Return 1
            Return LKConfigurationModel.OrganisationTerm3InvoiceDays
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm3InvoiceDays Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property OrganisationTerm3InvoiceDays_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("OrganisationTerm3InvoiceDays", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("OrganisationTerm3InvoiceDays", "Organisation Term 3 Invoice Days")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the OrganisationTerm3InvoiceDays Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property OrganisationTerm3InvoiceDays_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrganisationTerm3InvoiceDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero hides and non-zero shows. For example, 0 hides the Term 3 field while 7
                    ' displays it.
                    If Me.OrganisationTerm3InvoiceDays = Nothing Then
                        Return False ' Hide - Not specified Value
                    Else
                        Return True ' Show if Not Mandatory but has a value
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm4InvoiceDays Field
    ''' </summary>
    Public ReadOnly Property OrganisationTerm4InvoiceDays() As Integer Implements ILKConfigurationViewModel.OrganisationTerm4InvoiceDays
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKConfigurationModel Is Nothing Then Return 1
            Return LKConfigurationModel.OrganisationTerm4InvoiceDays
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm4InvoiceDays Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property OrganisationTerm4InvoiceDays_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("OrganisationTerm4InvoiceDays", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("OrganisationTerm4InvoiceDays", "Organisation Term 4 Invoice Days")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the OrganisationTerm4InvoiceDays Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property OrganisationTerm4InvoiceDays_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrganisationTerm4InvoiceDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Term 4 follows the same zero-means-hidden rule when no explicit visibility
                    ' is configured.
                    If Me.OrganisationTerm4InvoiceDays = Nothing Then
                        Return False ' Hide - Not specified Value
                    Else
                        Return True ' Show if Not Mandatory but has a value
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm5InvoiceDays Field
    ''' </summary>
    Public ReadOnly Property OrganisationTerm5InvoiceDays() As Integer Implements ILKConfigurationViewModel.OrganisationTerm5InvoiceDays
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKConfigurationModel Is Nothing Then Return 1
            Return LKConfigurationModel.OrganisationTerm5InvoiceDays
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm5InvoiceDays Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property OrganisationTerm5InvoiceDays_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("OrganisationTerm5InvoiceDays", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("OrganisationTerm5InvoiceDays", "Organisation Term 5 Invoice Days")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the OrganisationTerm5InvoiceDays Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property OrganisationTerm5InvoiceDays_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrganisationTerm5InvoiceDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Term 5 is hidden at 0 days under Notspecified, and an explicit Show still
                    ' displays it at 0.
                    If Me.OrganisationTerm5InvoiceDays = Nothing Then
                        Return False ' Hide - Not specified Value
                    Else
                        Return True ' Show if Not Mandatory but has a value
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm6InvoiceDays Field
    ''' </summary>
    Public ReadOnly Property OrganisationTerm6InvoiceDays() As Integer Implements ILKConfigurationViewModel.OrganisationTerm6InvoiceDays
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKConfigurationModel Is Nothing Then Return 1
            Return LKConfigurationModel.OrganisationTerm6InvoiceDays
        End Get
    End Property
    ''' <summary>
    ''' Returns the OrganisationTerm6InvoiceDays Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property OrganisationTerm6InvoiceDays_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("OrganisationTerm6InvoiceDays", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("OrganisationTerm6InvoiceDays", "Organisation Term 6 Invoice Days")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the OrganisationTerm6InvoiceDays Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property OrganisationTerm6InvoiceDays_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrganisationTerm6InvoiceDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Term 6 uses the same rule. An explicit Show overrides the zero check and
                    ' displays a 0 value.
                    If Me.OrganisationTerm6InvoiceDays = Nothing Then
                        Return False ' Hide - Not specified Value
                    Else
                        Return True ' Show if Not Mandatory but has a value
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the NoOfTerms Field
    ''' </summary>
    Public ReadOnly Property NoOfTerms() As Integer Implements ILKConfigurationViewModel.NoOfTerms
        Get
            ' The fallback of 1 keeps NoOfTerms positive and visible in the designer and before
            ' the model loads. Anything dividing by or looping over it sees 1 rather than 0 in
            ' those cases.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKConfigurationModel Is Nothing Then Return 1
            ' The term count is returned as stored. The per-term properties do not read it, so all
            ' six remain available whatever count is set.
            Return LKConfigurationModel.NoOfTerms
        End Get
    End Property
    ''' <summary>
    ''' Returns the NoOfTerms Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property NoOfTerms_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("NoOfTerms", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("NoOfTerms", "No Of Terms")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the NoOfTerms Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property NoOfTerms_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A stored NoOfTerms of 0 compares equal to Nothing and hides the field when
                    ' no rule is set. With no model loaded the getter returns 1, so the field is
                    ' shown.
                    If Me.NoOfTerms = Nothing Then
                        Return False ' Hide - Not specified Value
                    Else
                        Return True ' Show if Not Mandatory but has a value
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the AutoReAllocateOverPayments Field
    ''' </summary>
    Public ReadOnly Property AutoReAllocateOverPayments() As Boolean Implements ILKConfigurationViewModel.AutoReAllocateOverPayments
        Get
            ' Returns False in design mode and when no model is present, so automatic reallocation
            ' appears off until real data is loaded.
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.AutoReAllocateOverPayments
        End Get
    End Property
    ''' <summary>
    ''' Returns the AutoReAllocateOverPayments Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property AutoReAllocateOverPayments_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AutoReAllocateOverPayments", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("AutoReAllocateOverPayments", "Auto Re Allocate Over Payments")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the AutoReAllocateOverPayments Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property AutoReAllocateOverPayments_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AutoReAllocateOverPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Boolean settings like this are shown when unconfigured, because False is a
                    ' meaningful choice and not a missing value.
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the UseSchoolYear Field
    ''' </summary>
    Public ReadOnly Property UseSchoolYear() As Boolean Implements ILKConfigurationViewModel.UseSchoolYear
        Get
            ' UseSchoolYear reads False before the model loads, the same as when the option is
            ' switched off.
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.UseSchoolYear
        End Get
    End Property
    ''' <summary>
    ''' Returns the UseSchoolYear Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property UseSchoolYear_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("UseSchoolYear", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("UseSchoolYear", "Use School Year")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the UseSchoolYear Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property UseSchoolYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the AllowTeachersToAddRemoveStock Field
    ''' </summary>
    Public ReadOnly Property AllowTeachersToAddRemoveStock() As Boolean Implements ILKConfigurationViewModel.AllowTeachersToAddRemoveStock
        Get
            ' Stock permission reads False without a model, so the permission appears withheld
            ' rather than granted by default.
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.AllowTeachersToAddRemoveStock
        End Get
    End Property
    ''' <summary>
    ''' Returns the AllowTeachersToAddRemoveStock Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property AllowTeachersToAddRemoveStock_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AllowTeachersToAddRemoveStock", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("AllowTeachersToAddRemoveStock", "Allow Teachers To Add Remove Stock")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the AllowTeachersToAddRemoveStock Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property AllowTeachersToAddRemoveStock_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowTeachersToAddRemoveStock")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the switch, so the permission stays editable unless a
                    ' rule hides it.
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the SendEmailOnInvRecalc Field
    ''' </summary>
    Public ReadOnly Property SendEmailOnInvRecalc() As Boolean Implements ILKConfigurationViewModel.SendEmailOnInvRecalc
        Get
            ' The e-mail switches default to False in the designer and without a model.
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.SendEmailOnInvRecalc
        End Get
    End Property
    ''' <summary>
    ''' Returns the SendEmailOnInvRecalc Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property SendEmailOnInvRecalc_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("SendEmailOnInvRecalc", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("SendEmailOnInvRecalc", "Send Email On Inv Recalc")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the SendEmailOnInvRecalc Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property SendEmailOnInvRecalc_Visible() As Boolean
        Get
            ' Visibility here is independent of SendScheduledPaymentEmail. Each e-mail option has
            ' its own rule key.
            Select Case UserCodeCheckVisibility("SendEmailOnInvRecalc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the SendScheduledPaymentEmail Field
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentEmail() As Boolean Implements ILKConfigurationViewModel.SendScheduledPaymentEmail
        Get
            ' Returns False in design mode and when the model is absent, so scheduled payment
            ' e-mails appear disabled until the model loads.
            If Bootstrapper.IsDesignMode Then Return False
            If LKConfigurationModel Is Nothing Then Return False
            Return LKConfigurationModel.SendScheduledPaymentEmail
        End Get
    End Property
    ''' <summary>
    ''' Returns the SendScheduledPaymentEmail Field Label. Either from the Lang file or the DB, if defined in the User Labels
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentEmail_Label() As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("SendScheduledPaymentEmail", labelText) Then
                labelText = GalsaniaLanguage.GetLanguageString("SendScheduledPaymentEmail", "Send Scheduled Payment Email")
            End If
            Return labelText
        End Get
    End Property
    ''' <summary>
    ''' Defines if the SendScheduledPaymentEmail Input field should be visible or not
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendScheduledPaymentEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unconfigured e-mail options are shown. Only an explicit Hide or an
                    ' unrecognised result hides them.
                    Return True ' Generally Non Mandatory - Always Shown
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
End Class
End Namespace
