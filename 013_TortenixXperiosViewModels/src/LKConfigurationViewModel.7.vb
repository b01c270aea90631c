' Exposes read-only configuration settings to the view: the twitter feed, six pupil consent labels
' and questions, two service-type category groups, each consent's service type and adult flag, and
' the marketing and contact-consent switches. Each value property reads from LKConfigurationModel,
' but returns a fixed design-time value when Bootstrapper.IsDesignMode is set or no model is
' loaded, so bindings never dereference a null model. Each companion _Label property first asks
' UserGetLabelDsc for a caption and otherwise falls back to XperiosLanguage.GetLanguageString with
' an English default. Each _Visible property asks UserCodeCheckVisibility and looks at the value
' itself only when that answer is Notspecified. Nothing is cached, so every read goes back to the
' model and to the hook methods.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Imports System.ComponentModel

Partial Public Class LKConfigurationViewModel
    Inherits LKBaseViewModel

#Region " TwitterFeed "

    ''' <summary>
    ''' TwitterFeed_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property TwitterFeed_Visible() As Boolean
        Get
            ' Visibility is decided in two tiers. An explicit Hide or Show answer from
            ' UserCodeCheckVisibility for the key "TwitterFeed" wins outright, whatever the feed
            ' holds. Only a Notspecified answer falls through to a check on the value itself.
            Select Case UserCodeCheckVisibility("TwitterFeed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override, the field shows only when TwitterFeed has text. VB string
                    ' equality treats Nothing as equal to "", so a null feed is hidden just like
                    ' an empty one. A value of only spaces, such as " ", is not equal to "" and is
                    ' still shown.
                    If TwitterFeed = "" Then
                        Return False
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field rather than
                ' raising an error, so an unrecognised visibility answer always means hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent1Label "

    ''' <summary>
    ''' Caption text for the first pupil consent, read from the configuration model.
    ''' PupilConsent1Label_Visible also tests this value for emptiness when no override is given.
    ''' </summary>
    Public ReadOnly Property PupilConsent1Label() As String Implements ILKConfigurationViewModel.PupilConsent1Label
        Get
            ' OrElse short-circuits, so in design mode the model is never touched. The bracketed
            ' placeholder is non-empty, so with a Notspecified answer PupilConsent1Label_Visible
            ' reports True in the designer and before a model is attached.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent1Label Value)"

            ' Whatever the model holds is returned as is, including Nothing. The visibility check
            ' treats Nothing the same as an empty caption.
            Return LKConfigurationModel.PupilConsent1Label
        End Get
    End Property

    ''' <summary>
    ''' The caption shown beside the consent-label field, which is distinct from the stored consent
    ''' label text in PupilConsent1Label.
    ''' </summary>
    Public ReadOnly Property PupilConsent1Label_Label() As String
        Get
            Dim labeldsc As String = ""
            ' UserGetLabelDsc is tried first. When it returns True, whatever labeldsc holds after
            ' the call is returned and the language lookup is skipped, so an override that leaves
            ' the text as "" produces an empty caption.
            If UserGetLabelDsc("PupilConsent1Label", labeldsc) = False Then
                ' Fallback path: the key "PupilConsent1Label" is looked up through
                ' XperiosLanguage, and "Pupil Consent 1 Label" is passed as the default text for
                ' that lookup.
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent1Label", "Pupil Consent 1 Label")
            End If
            ' The result is never Nothing from this method's own code, because labeldsc starts as
            ' "" and is only replaced by the hook or the language lookup.
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent1Label_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1Label_Visible() As Boolean
        Get
            ' Same two-tier rule as the twitter feed, keyed by the string "PupilConsent1Label".
            ' That string must match the key under which any override is registered.
            Select Case UserCodeCheckVisibility("PupilConsent1Label")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in design mode this reads "(PupilConsent1Label Value)", so the
                    ' result is True. With a loaded model whose first consent label is blank or
                    ' Nothing, the result is False.
                    If PupilConsent1Label = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent2Label "

    ''' <summary>
    ''' Second consent caption. It uses the same design-time guard as the first, with its own
    ''' placeholder text so each field is distinguishable in the designer.
    ''' </summary>
    Public ReadOnly Property PupilConsent2Label() As String Implements ILKConfigurationViewModel.PupilConsent2Label
        Get
            ' A model that is still Nothing, for example before loading completes, yields
            ' "(PupilConsent2Label Value)" rather than a null-reference error.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent2Label Value)"

            Return LKConfigurationModel.PupilConsent2Label
        End Get
    End Property

    ''' <summary>
    ''' Field caption for the second consent label, resolved through override first and then through
    ''' the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent2Label_Label() As String
        Get
            Dim labeldsc As String = ""
            ' The override hook is keyed by the property name. A False return means no override
            ' applies and the caption comes from the language table instead.
            If UserGetLabelDsc("PupilConsent2Label", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent2Label", "Pupil Consent 2 Label")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent2Label_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2Label_Visible() As Boolean
        Get
            ' Explicit Hide or Show for "PupilConsent2Label" overrides the content check below, so
            ' an empty label can still be forced visible.
            Select Case UserCodeCheckVisibility("PupilConsent2Label")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only reached on Notspecified. An empty or Nothing second label hides the
                    ' field; anything else, including the design placeholder, shows it.
                    If PupilConsent2Label = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent3Label "

    ''' <summary>
    ''' Third consent caption, passed through from the model, or a placeholder when there is no
    ''' model or the designer is running.
    ''' </summary>
    Public ReadOnly Property PupilConsent3Label() As String Implements ILKConfigurationViewModel.PupilConsent3Label
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent3Label Value)"

            ' No trimming or transformation is applied. The model's text reaches the view exactly
            ' as stored.
            Return LKConfigurationModel.PupilConsent3Label
        End Get
    End Property

    ''' <summary>
    ''' Caption for the third consent-label field. The default English text "Pupil Consent 3 Label"
    ''' applies only when both the override and the language table leave it to the default.
    ''' </summary>
    Public ReadOnly Property PupilConsent3Label_Label() As String
        Get
            Dim labeldsc As String = ""
            ' Checks for an override before any language lookup, so an override takes precedence
            ' over translated text.
            If UserGetLabelDsc("PupilConsent3Label", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent3Label", "Pupil Consent 3 Label")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent3Label_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent3Label_Visible() As Boolean
        Get
            ' Visibility for the third consent label follows the Hide, Show, then content rule
            ' used throughout this class.
            Select Case UserCodeCheckVisibility("PupilConsent3Label")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reads PupilConsent3Label again rather than a cached copy, so the answer
                    ' tracks the model's current value on every evaluation.
                    If PupilConsent3Label = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent4Label "

    ''' <summary>
    ''' Fourth consent caption, read through the same design-time and null-model guard.
    ''' </summary>
    Public ReadOnly Property PupilConsent4Label() As String Implements ILKConfigurationViewModel.PupilConsent4Label
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent4Label Value)"

            ' The guard on the line above ensures LKConfigurationModel is non-null here.
            Return LKConfigurationModel.PupilConsent4Label
        End Get
    End Property

    ''' <summary>
    ''' Resolves the field caption for the fourth consent label, with "Pupil Consent 4 Label" as the
    ''' final default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4Label_Label() As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("PupilConsent4Label", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent4Label", "Pupil Consent 4 Label")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent4Label_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent4Label_Visible() As Boolean
        Get
            ' An explicit override for "PupilConsent4Label" decides the result; without one, the
            ' field appears only when the label has text.
            Select Case UserCodeCheckVisibility("PupilConsent4Label")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: a model label of "Photo consent" gives True, while "" or Nothing
                    ' gives False.
                    If PupilConsent4Label = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent5Label "

    ''' <summary>
    ''' Fifth consent caption. In design mode it returns "(PupilConsent5Label Value)" so layouts can
    ''' be previewed with non-empty text.
    ''' </summary>
    Public ReadOnly Property PupilConsent5Label() As String Implements ILKConfigurationViewModel.PupilConsent5Label
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent5Label Value)"

            Return LKConfigurationModel.PupilConsent5Label
        End Get
    End Property

    Public ReadOnly Property PupilConsent5Label_Label() As String
        Get
            Dim labeldsc As String = ""
            ' A successful override lookup leaves labeldsc as the hook set it; otherwise the
            ' language table supplies the caption.
            If UserGetLabelDsc("PupilConsent5Label", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent5Label", "Pupil Consent 5 Label")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent5Label_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent5Label_Visible() As Boolean
        Get
            ' Same three-way visibility decision, keyed "PupilConsent5Label"; any unhandled enum
            ' value hides the field.
            Select Case UserCodeCheckVisibility("PupilConsent5Label")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing fifth label counts as empty, so unused consent slots stay hidden
                    ' unless an override says Show.
                    If PupilConsent5Label = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent6Label "

    ''' <summary>
    ''' Sixth and last consent caption, passed through from the model.
    ''' </summary>
    Public ReadOnly Property PupilConsent6Label() As String Implements ILKConfigurationViewModel.PupilConsent6Label
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent6Label Value)"

            Return LKConfigurationModel.PupilConsent6Label
        End Get
    End Property

    Public ReadOnly Property PupilConsent6Label_Label() As String
        Get
            Dim labeldsc As String = ""
            ' Override first, then the language lookup with the default "Pupil Consent 6 Label".
            If UserGetLabelDsc("PupilConsent6Label", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent6Label", "Pupil Consent 6 Label")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent6Label_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent6Label_Visible() As Boolean
        Get
            ' Show or Hide overrides win; Notspecified falls back to whether PupilConsent6Label
            ' has text.
            Select Case UserCodeCheckVisibility("PupilConsent6Label")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Because the design placeholder is non-empty, this slot is visible in the
                    ' designer even though a real model may leave it blank.
                    If PupilConsent6Label = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent1Question "

    ''' <summary>
    ''' Question text for the first pupil consent, paired with PupilConsent1Label. Its emptiness
    ''' drives PupilConsent1Question_Visible when no override applies.
    ''' </summary>
    Public ReadOnly Property PupilConsent1Question() As String Implements ILKConfigurationViewModel.PupilConsent1Question
        Get
            ' Returns a bracketed placeholder instead of touching the model in design mode or when
            ' no model has been loaded.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent1Question Value)"

            Return LKConfigurationModel.PupilConsent1Question
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first consent question field, as opposed to the question text itself.
    ''' </summary>
    Public ReadOnly Property PupilConsent1Question_Label() As String
        Get
            Dim labeldsc As String = ""
            ' The override hook is asked first; only a False return leads to the language lookup
            ' with "Pupil Consent 1 Question" as the default text.
            If UserGetLabelDsc("PupilConsent1Question", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent1Question", "Pupil Consent 1 Question")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent1Question_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1Question_Visible() As Boolean
        Get
            ' Visibility for the first question: an explicit Hide or Show from the hook is final,
            ' and Notspecified defers to the question's content.
            Select Case UserCodeCheckVisibility("PupilConsent1Question")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The question and its label are checked independently, so a consent can show
                    ' its label and hide its question when only the label is filled in.
                    If PupilConsent1Question = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent2Question "

    ''' <summary>
    ''' Second consent question, read from the model behind the same design-time guard.
    ''' </summary>
    Public ReadOnly Property PupilConsent2Question() As String Implements ILKConfigurationViewModel.PupilConsent2Question
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent2Question Value)"

            Return LKConfigurationModel.PupilConsent2Question
        End Get
    End Property

    Public ReadOnly Property PupilConsent2Question_Label() As String
        Get
            Dim labeldsc As String = ""
            ' An override that returns True ends the lookup with whatever text it left in
            ' labeldsc.
            If UserGetLabelDsc("PupilConsent2Question", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent2Question", "Pupil Consent 2 Question")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent2Question_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2Question_Visible() As Boolean
        Get
            ' Keyed "PupilConsent2Question"; the result is the override when one is given,
            ' otherwise it depends on whether the question has text.
            Select Case UserCodeCheckVisibility("PupilConsent2Question")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the question here, because VB string equality
                    ' treats them as equal.
                    If PupilConsent2Question = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent3Question "

    ''' <summary>
    ''' Third consent question text, or "(PupilConsent3Question Value)" when designing or when the
    ''' model is Nothing.
    ''' </summary>
    Public ReadOnly Property PupilConsent3Question() As String Implements ILKConfigurationViewModel.PupilConsent3Question
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent3Question Value)"

            Return LKConfigurationModel.PupilConsent3Question
        End Get
    End Property

    Public ReadOnly Property PupilConsent3Question_Label() As String
        Get
            Dim labeldsc As String = ""
            ' Two-step caption lookup: the override hook first, then XperiosLanguage with the key
            ' "PupilConsent3Question".
            If UserGetLabelDsc("PupilConsent3Question", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent3Question", "Pupil Consent 3 Question")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent3Question_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent3Question_Visible() As Boolean
        Get
            ' Same decision table as the other visibility properties: Hide gives False, Show gives
            ' True, Notspecified depends on the content, and anything else gives False.
            Select Case UserCodeCheckVisibility("PupilConsent3Question")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Re-reads PupilConsent3Question, which in turn re-checks design mode and the
                    ' model on each evaluation.
                    If PupilConsent3Question = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent4Question "

    ''' <summary>
    ''' Fourth consent question, passed through unchanged from the model.
    ''' </summary>
    Public ReadOnly Property PupilConsent4Question() As String Implements ILKConfigurationViewModel.PupilConsent4Question
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent4Question Value)"

            Return LKConfigurationModel.PupilConsent4Question
        End Get
    End Property

    Public ReadOnly Property PupilConsent4Question_Label() As String
        Get
            Dim labeldsc As String = ""
            ' When UserGetLabelDsc reports False, labeldsc is replaced by the language lookup
            ' result; otherwise it is returned as the hook left it.
            If UserGetLabelDsc("PupilConsent4Question", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent4Question", "Pupil Consent 4 Question")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent4Question_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent4Question_Visible() As Boolean
        Get
            ' Visibility of the fourth question, decided by the override or by whether the
            ' question has text.
            Select Case UserCodeCheckVisibility("PupilConsent4Question")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: a question "May we share results?" gives True, while a blank
                    ' question gives False when no override applies.
                    If PupilConsent4Question = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent5Question "

    ''' <summary>
    ''' Fifth consent question text from the model, with a bracketed placeholder as the design-time
    ''' and no-model value.
    ''' </summary>
    Public ReadOnly Property PupilConsent5Question() As String Implements ILKConfigurationViewModel.PupilConsent5Question
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent5Question Value)"

            Return LKConfigurationModel.PupilConsent5Question
        End Get
    End Property

    Public ReadOnly Property PupilConsent5Question_Label() As String
        Get
            Dim labeldsc As String = ""
            ' The override is checked first; the language fallback carries "Pupil Consent 5
            ' Question" as its default text.
            If UserGetLabelDsc("PupilConsent5Question", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent5Question", "Pupil Consent 5 Question")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent5Question_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent5Question_Visible() As Boolean
        Get
            ' The "PupilConsent5Question" override takes precedence over the content check below.
            Select Case UserCodeCheckVisibility("PupilConsent5Question")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only on Notspecified does the content matter: an empty fifth question hides
                    ' its field.
                    If PupilConsent5Question = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent6Question "

    ''' <summary>
    ''' Sixth consent question text, guarded against design mode and a missing model like every
    ''' value property in this class.
    ''' </summary>
    Public ReadOnly Property PupilConsent6Question() As String Implements ILKConfigurationViewModel.PupilConsent6Question
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(PupilConsent6Question Value)"

            Return LKConfigurationModel.PupilConsent6Question
        End Get
    End Property

    Public ReadOnly Property PupilConsent6Question_Label() As String
        Get
            Dim labeldsc As String = ""
            ' The same override-then-language caption lookup, keyed "PupilConsent6Question".
            If UserGetLabelDsc("PupilConsent6Question", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent6Question", "Pupil Consent 6 Question")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent6Question_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent6Question_Visible() As Boolean
        Get
            ' Hide or Show from the hook decides directly; Notspecified falls through to the
            ' question's content.
            Select Case UserCodeCheckVisibility("PupilConsent6Question")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Blank or Nothing hides the sixth question; the design placeholder, being
                    ' non-empty, shows it.
                    If PupilConsent6Question = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region " PupilConsent1ServiceTypeCategoryGroup "

    ''' <summary>
    ''' PupilConsent1ServiceTypeCategoryGroup:  
    ''' BO Default value:  1 
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup() As Integer Implements ILKConfigurationViewModel.PupilConsent1ServiceTypeCategoryGroup
        Get
            ' In design mode or without a model this returns 1, the value given as the default in
            ' the summary above. Through the formatter that reads as "Centre Tuition", and the
            ' group counts as visible.
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1

            Return LKConfigurationModel.PupilConsent1ServiceTypeCategoryGroup
        End Get
    End Property

    ''' <summary>
    ''' Builds readable text from the bitmask in PupilConsent1ServiceTypeCategoryGroup. Each set
    ''' flag adds its name, with " And " between names. Example: 3 (1+2) gives "Centre Tuition And
    ''' School Tuition", and 130 (128+2) gives "Exams And School Tuition". A value of 0 gives "".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Formatted() As String
        Get
            Dim formatted As String = ""
            ' A True answer from UserGetFormattedValue means the override's text in formatted is
            ' used as is, and none of the bit checks below run.
            If UserGetFormattedValue("PupilConsent1ServiceTypeCategoryGroup", formatted) = False Then
                ' Bit 1 is tested first, so Centre Tuition always leads the list when set. The
                ' property is re-read for each of the nine tests.
                If (Me.PupilConsent1ServiceTypeCategoryGroup And 1) <> 0 Then
                    ' The separator is added only when something precedes it, so a single flag
                    ' yields just its name with no leading " And ".
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Centre Tuition"
                End If

                ' The output order follows the order of these checks, not the numeric order of the
                ' bits. Exams (128) comes second even though School Tuition (2) is a lower bit.
                If (Me.PupilConsent1ServiceTypeCategoryGroup And 128) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Exams"
                End If

                ' Bit 16 maps to Resource Hire. Bits not tested anywhere in this chain, such as
                ' 512, add nothing to the text.
                If (Me.PupilConsent1ServiceTypeCategoryGroup And 16) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Resource Hire"
                End If

                ' Bit 2 maps to School Tuition and is appended after any of bits 1, 128 and 16
                ' that are set.
                If (Me.PupilConsent1ServiceTypeCategoryGroup And 2) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "School Tuition"
                End If

                ' Bit 256 is the highest bit tested here and maps to Studies.
                If (Me.PupilConsent1ServiceTypeCategoryGroup And 256) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Studies"
                End If

                ' Bit 32 maps to Auditions.
                If (Me.PupilConsent1ServiceTypeCategoryGroup And 32) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Auditions"
                End If

                ' Bit 4 appends the text exactly as written here, with no space in it.
                If (Me.PupilConsent1ServiceTypeCategoryGroup And 4) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "HomeTuition"
                End If

                ' Bit 64 maps to Events.
                If (Me.PupilConsent1ServiceTypeCategoryGroup And 64) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Events"
                End If

                ' Bit 8 is checked last, so Group Membership always ends the list when present.
                ' Example: 9 (1+8) gives "Centre Tuition And Group Membership".
                If (Me.PupilConsent1ServiceTypeCategoryGroup And 8) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Group Membership"
                End If

            End If
            ' Returns "" when no tested bit is set and no override applied.
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Field caption for the first category group. The language default is "Service Type Category
    ''' Group", the same default text used for the second group.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Label() As String
        Get
            Dim labeldsc As String = ""
            ' The override wins when it reports True; otherwise the language lookup uses the
            ' group-specific key.
            If UserGetLabelDsc("PupilConsent1ServiceTypeCategoryGroup", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent1ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent1ServiceTypeCategoryGroup_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Visible() As Boolean
        Get
            ' Group-level visibility: an explicit override decides, and otherwise the integer
            ' value is compared with zero.
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override, a mask of 0 (no categories selected) hides the group. Any
                    ' non-zero value shows it, including bits the formatter does not name, such as
                    ' 512.
                    If PupilConsent1ServiceTypeCategoryGroup = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region " PupilConsent1ServiceTypeCategoryGroup.CentreTuition "

    ''' <summary>
    ''' Visibility of the Centre Tuition option. Unlike the group itself, Notspecified yields True
    ''' regardless of whether bit 1 is set, so the option shows unless an override hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_CentreTuition_Visible() As Boolean
        Get
            ' Each option has its own override key, formed as the group name, an underscore and
            ' the option name.
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_CentreTuition")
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

#End Region

#Region " PupilConsent1ServiceTypeCategoryGroup.Exams "

    ''' <summary>
    ''' Visibility of the Exams option; only an explicit Hide, or an unrecognised answer, removes
    ''' it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Exams_Visible() As Boolean
        Get
            ' Keyed "PupilConsent1ServiceTypeCategoryGroup_Exams". The mask value is never
            ' consulted here.
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_Exams")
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

#End Region

#Region " PupilConsent1ServiceTypeCategoryGroup.ResourceHire "

    ''' <summary>
    ''' Resource Hire option visibility, shown by default when no override is given.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_ResourceHire_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_ResourceHire")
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

#End Region

#Region " PupilConsent1ServiceTypeCategoryGroup.SchoolTuition "

    ''' <summary>
    ''' School Tuition option visibility; Notspecified and Show both give True.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_SchoolTuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_SchoolTuition")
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

#End Region

#Region " PupilConsent1ServiceTypeCategoryGroup.Studies "

    ''' <summary>
    ''' Studies option visibility, following the same always-shown default as the other options.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Studies_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_Studies")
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

#End Region

#Region " PupilConsent1ServiceTypeCategoryGroup.Auditions "

    ''' <summary>
    ''' Auditions option visibility; the result does not depend on bit 32 of the mask.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Auditions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_Auditions")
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

#End Region

#Region " PupilConsent1ServiceTypeCategoryGroup.HomeTuition "

    ''' <summary>
    ''' Home Tuition option visibility, controlled only by its own override key.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_HomeTuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_HomeTuition")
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

#End Region

#Region " PupilConsent1ServiceTypeCategoryGroup.Events "

    ''' <summary>
    ''' Events option visibility; Hide or an unhandled enum value are the only ways to get False.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_Events_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_Events")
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

#End Region

#Region " PupilConsent1ServiceTypeCategoryGroup.GroupMembership "

    ''' <summary>
    ''' Group Membership option visibility, shown unless the override for
    ''' "PupilConsent1ServiceTypeCategoryGroup_GroupMembership" says otherwise.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceTypeCategoryGroup_GroupMembership_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceTypeCategoryGroup_GroupMembership")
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

#End Region

#End Region

#Region " PupilConsent2ServiceTypeCategoryGroup "

    ''' <summary>
    ''' PupilConsent2ServiceTypeCategoryGroup:  
    ''' BO Default value:  1 
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup() As Integer Implements ILKConfigurationViewModel.PupilConsent2ServiceTypeCategoryGroup
        Get
            ' Falls back to 1 in design mode or without a model, so the designer sees a non-zero,
            ' visible group reading "Centre Tuition".
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return 1

            ' The guard on the line above ensures LKConfigurationModel is non-null here, and the
            ' stored mask is returned unchanged.
            Return LKConfigurationModel.PupilConsent2ServiceTypeCategoryGroup
        End Get
    End Property

    ''' <summary>
    ''' Same bitmask-to-text mapping as the first group, but for
    ''' PupilConsent2ServiceTypeCategoryGroup. Example: 160 (128+32) gives "Exams And Auditions",
    ''' and 0 gives "".
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Formatted() As String
        Get
            Dim formatted As String = ""
            ' The override for "PupilConsent2ServiceTypeCategoryGroup" short-circuits all the bit
            ' tests when it reports True.
            If UserGetFormattedValue("PupilConsent2ServiceTypeCategoryGroup", formatted) = False Then
                ' Each test masks one bit. Any other set bits do not affect whether this one
                ' matches.
                If (Me.PupilConsent2ServiceTypeCategoryGroup And 1) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Centre Tuition"
                End If

                ' Exams (128) is checked second and so appears before lower-valued flags such as
                ' School Tuition (2).
                If (Me.PupilConsent2ServiceTypeCategoryGroup And 128) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Exams"
                End If

                ' Resource Hire, bit 16.
                If (Me.PupilConsent2ServiceTypeCategoryGroup And 16) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Resource Hire"
                End If

                ' School Tuition, bit 2.
                If (Me.PupilConsent2ServiceTypeCategoryGroup And 2) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "School Tuition"
                End If

                ' Studies, bit 256.
                If (Me.PupilConsent2ServiceTypeCategoryGroup And 256) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Studies"
                End If

                ' Auditions, bit 32.
                If (Me.PupilConsent2ServiceTypeCategoryGroup And 32) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Auditions"
                End If

                ' Bit 4 appends its text exactly as spelled here.
                If (Me.PupilConsent2ServiceTypeCategoryGroup And 4) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "HomeTuition"
                End If

                ' Events, bit 64.
                If (Me.PupilConsent2ServiceTypeCategoryGroup And 64) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Events"
                End If

                ' Group Membership, bit 8, is always last in the output when set. Example: 511
                ' sets all nine tested bits and lists every name in this order.
                If (Me.PupilConsent2ServiceTypeCategoryGroup And 8) <> 0 Then
                    If formatted <> "" Then
                        formatted = formatted & " And "
                    End If
                    formatted = formatted & "Group Membership"
                End If

            End If
            ' The result is empty when nothing matched, so callers see "" rather than Nothing.
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Field caption for the second category group, resolved through override first and language
    ''' lookup second.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Label() As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("PupilConsent2ServiceTypeCategoryGroup", labeldsc) = False Then
                labeldsc = XperiosLanguage.GetLanguageString("PupilConsent2ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return labeldsc
        End Get
    End Property


    ''' <summary>
    ''' PupilConsent2ServiceTypeCategoryGroup_Visible:  Default Visibility.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Visible() As Boolean
        Get
            ' Explicit Hide or Show for the second group wins; Notspecified falls back to whether
            ' the mask is non-zero.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A mask of 0 hides the second group when no override applies; in design mode
                    ' the fallback value 1 keeps it visible.
                    If PupilConsent2ServiceTypeCategoryGroup = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region " PupilConsent2ServiceTypeCategoryGroup.CentreTuition "

    ''' <summary>
    ''' Centre Tuition option for the second group. It is shown by default, independently of the
    ''' mask.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_CentreTuition_Visible() As Boolean
        Get
            ' Override key "PupilConsent2ServiceTypeCategoryGroup_CentreTuition" keeps these
            ' options separate from the first group's keys.
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceTypeCategoryGroup_CentreTuition")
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

#End Region

#Region " PupilConsent2ServiceTypeCategoryGroup.Exams "

    ''' <summary>
    ''' Exams option for the second group; only Hide or an unrecognised answer hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_Exams_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceTypeCategoryGroup_Exams")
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

#End Region

#Region " PupilConsent2ServiceTypeCategoryGroup.ResourceHire "

    ''' <summary>
    ''' Resource Hire option for the second group, visible unless overridden.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_ResourceHire_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceTypeCategoryGroup_ResourceHire")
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

#End Region

#Region " PupilConsent2ServiceTypeCategoryGroup.SchoolTuition "

    ''' <summary>
    ''' School Tuition option for the second group; Notspecified gives True just like Show.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroup_SchoolTuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceTypeCategoryGroup_SchoolTuition")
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

#End Region

#End Region

#Region " Consent Settings "

    ''' <summary>
    ''' Service type identifier for the first consent. It is Nothing in design mode or without a
    ''' model, and otherwise is whatever the model holds, which may itself be Nothing.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType() As Guid? Implements ILKConfigurationViewModel.PupilConsent1ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return Nothing

            Return LKConfigurationModel.PupilConsent1ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Second consent's service type, with the same Nothing fallback, so callers must handle a
    ''' missing value.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType() As Guid? Implements ILKConfigurationViewModel.PupilConsent2ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return Nothing

            Return LKConfigurationModel.PupilConsent2ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Third consent's service type; the nullable Guid lets "not set" be told apart from any real
    ''' identifier.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType() As Guid? Implements ILKConfigurationViewModel.PupilConsent3ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return Nothing

            Return LKConfigurationModel.PupilConsent3ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Fourth consent's service type, read from the model on every access.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType() As Guid? Implements ILKConfigurationViewModel.PupilConsent4ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return Nothing

            Return LKConfigurationModel.PupilConsent4ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Fifth consent's service type, or Nothing when designing or when no model is loaded.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType() As Guid? Implements ILKConfigurationViewModel.PupilConsent5ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return Nothing

            Return LKConfigurationModel.PupilConsent5ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Sixth consent's service type, mirroring the other five.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType() As Guid? Implements ILKConfigurationViewModel.PupilConsent6ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return Nothing

            Return LKConfigurationModel.PupilConsent6ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Per-consent switch read from the model. It defaults to False in design mode or without a
    ''' model, so the designer never shows it as set.
    ''' </summary>
    Public ReadOnly Property PupilConsent1IncludeAdult() As Boolean Implements ILKConfigurationViewModel.PupilConsent1IncludeAdult
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.PupilConsent1IncludeAdult
        End Get
    End Property

    ''' <summary>
    ''' Second consent's adult flag; False whenever there is no model to read.
    ''' </summary>
    Public ReadOnly Property PupilConsent2IncludeAdult() As Boolean Implements ILKConfigurationViewModel.PupilConsent2IncludeAdult
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.PupilConsent2IncludeAdult
        End Get
    End Property

    ''' <summary>
    ''' Third consent's adult flag, passed through from the model.
    ''' </summary>
    Public ReadOnly Property PupilConsent3IncludeAdult() As Boolean Implements ILKConfigurationViewModel.PupilConsent3IncludeAdult
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.PupilConsent3IncludeAdult
        End Get
    End Property

    ''' <summary>
    ''' Fourth consent's adult flag, with the same False fallback.
    ''' </summary>
    Public ReadOnly Property PupilConsent4IncludeAdult() As Boolean Implements ILKConfigurationViewModel.PupilConsent4IncludeAdult
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.PupilConsent4IncludeAdult
        End Get
    End Property

    ''' <summary>
    ''' Fifth consent's adult flag.
    ''' </summary>
    Public ReadOnly Property PupilConsent5IncludeAdult() As Boolean Implements ILKConfigurationViewModel.PupilConsent5IncludeAdult
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.PupilConsent5IncludeAdult
        End Get
    End Property

    ''' <summary>
    ''' Sixth consent's adult flag, completing the set of six that parallels the labels, questions
    ''' and service types.
    ''' </summary>
    Public ReadOnly Property PupilConsent6IncludeAdult() As Boolean Implements ILKConfigurationViewModel.PupilConsent6IncludeAdult
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.PupilConsent6IncludeAdult
        End Get
    End Property

    ''' <summary>
    ''' Marketing preference text from the model. It returns a bracketed placeholder in the designer
    ''' or before a model is attached, so bound text never reads as blank there.
    ''' </summary>
    Public ReadOnly Property MarketingPreferenceText() As String Implements ILKConfigurationViewModel.MarketingPreferenceText
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return "(MarketingPreferenceText Value)"

            Return LKConfigurationModel.MarketingPreferenceText
        End Get
    End Property

    ''' <summary>
    ''' Switch for requesting email consent. It is False unless a loaded model sets it, so the
    ''' designer shows every request switch as off.
    ''' </summary>
    Public ReadOnly Property RequestConsentToEmailGiven() As Boolean Implements ILKConfigurationViewModel.RequestConsentToEmailGiven
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.RequestConsentToEmailGiven
        End Get
    End Property

    ''' <summary>
    ''' Switch for requesting SMS consent, read straight from the model with the same False
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property RequestConsentToSMSGiven() As Boolean Implements ILKConfigurationViewModel.RequestConsentToSMSGiven
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.RequestConsentToSMSGiven
        End Get
    End Property

    ''' <summary>
    ''' Switch for requesting postal mail consent; False when there is no model or in design mode.
    ''' </summary>
    Public ReadOnly Property RequestConsentToMailGiven() As Boolean Implements ILKConfigurationViewModel.RequestConsentToMailGiven
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.RequestConsentToMailGiven
        End Get
    End Property

    ''' <summary>
    ''' Switch for requesting phone consent, passed through unchanged from the model when one is
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property RequestConsentToPhoneGiven() As Boolean Implements ILKConfigurationViewModel.RequestConsentToPhoneGiven
        Get
            If Bootstrapper.IsDesignMode OrElse LKConfigurationModel Is Nothing Then Return False

            Return LKConfigurationModel.RequestConsentToPhoneGiven
        End Get
    End Property

#End Region

End Class
