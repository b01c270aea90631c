' Exposes a portal parameter record to a view as read-only properties, where most fields come with
' a value, a label and a visibility flag. Values are read from the LKParameterPortalModel kept in
' the base class's LKBaseModel slot. When Bootstrapper.IsDesignMode is set or no model is
' assigned, each value getter returns a fixed default instead of touching the model. Labels first
' ask UserGetLabelDsc for an override and otherwise go to XperiosLanguage with English wording.
' Visibility asks UserCodeCheckVisibility and, for text, Theme and form fields, consults the
' field's own value only when no rule is specified. One string key ties each field's label and
' visibility lookups together, so renaming a key means changing every place it appears.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Imports Tortenix.Xperios.Models

Partial Public Class LKParameterPortalViewModel
    Inherits LKBaseViewModel
    Implements ILKParameterPortalViewModel

#Region "Entity Definition"

    ''' <summary>
    ''' Typed view of the base class's LKBaseModel. Setting stores the model there and reading casts
    ''' it back, so this property and LKBaseModel hold the same object.
    ''' </summary>
    Public Overloads Property LKParameterPortalModel As LKParameterPortalModel Implements ILKParameterPortalViewModel.LKParameterPortalModel
        Set(ByVal value As LKParameterPortalModel)
            ' The model is stored only in the base slot, with no separate field here. That lets ID
            ' and every value getter below reach it through this property.
            MyBase.LKBaseModel = value
            ' This setter itself raises a change only for this property's name. None of the
            ' dependent value, label or visibility properties are named here.
            RaisePropertyChanged("LKParameterPortalModel")
        End Set
        Get
            ' DirectCast passes Nothing through unchanged. It throws InvalidCastException if
            ' LKBaseModel holds an object of another type, so the value getters need the base slot
            ' to hold an LKParameterPortalModel or Nothing.
            Return DirectCast(MyBase.LKBaseModel, LKParameterPortalModel)
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base identity to read from the typed model. Design mode and the no-model case
    ''' both yield the fixed Guid parsed from the literal below.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get

            ' OrElse short-circuits, so in design mode the model is never read. The same two-part
            ' guard opens every value property in this class.
            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reached only with a non-null model outside design mode, so the member access
                ' cannot hit a null model.
                Return LKParameterPortalModel.ID
            End If

        End Get
    End Property

#End Region

#Region "Properties"

    ''' <summary>
    ''' Label for the portal section as a whole. It follows the same lookup order as every other
    ''' _Label property in this class.
    ''' </summary>
    ReadOnly Property ParameterPortal_Label As String
        Get
            Dim output As String = ""
            ' UserGetLabelDsc reports in its return value whether an override exists for the key.
            ' The code returns whatever output holds after the call.
            Dim exists As Boolean = UserGetLabelDsc("ParameterPortal", output)
            If Not exists Then
                ' Without an override, the language lookup receives the same key plus English
                ' wording, here "Parameter Portal".
                Return XperiosLanguage.GetLanguageString("ParameterPortal", "Parameter Portal")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Three-way rule used by every _Visible property. Hide gives False, Show gives True,
    ''' Notspecified reaches the final Return True, and any other enum value gives False.
    ''' </summary>
    ReadOnly Property ParameterPortal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParameterPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' No content test applies to this section, so an unspecified rule leaves it
                ' visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'fall back
                Case Else
                    ' Catches any CheckVisibilityEnum value beyond the three named ones and hides
                    ' the element, so an unknown rule never shows it.
                    Return False
            End Select

            ' Reached only through the Notspecified branch, because every other branch returns
            ' first.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the model. It is False whenever the guard trips, so design mode and an
    ''' empty view both report it as unset.
    ''' </summary>
    ReadOnly Property CanSelectFromCatalog As Boolean Implements ILKParameterPortalViewModel.CanSelectFromCatalog
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return False
            Else
                Return LKParameterPortalModel.CanSelectFromCatalog
            End If

        End Get
    End Property

    ''' <summary>
    ''' Shares the key CanSelectFromCatalog with its visibility rule. Changing one key string
    ''' without the other splits the user-code lookups for this field.
    ''' </summary>
    ReadOnly Property CanSelectFromCatalog_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("CanSelectFromCatalog", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("CanSelectFromCatalog", "Can Select From Catalog")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no content test in the Notspecified case. A False flag is still shown
    ''' unless a rule hides it.
    ''' </summary>
    ReadOnly Property CanSelectFromCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CanSelectFromCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'fall back
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag read straight from the model. It returns False in design mode or when no model is set.
    ''' </summary>
    ReadOnly Property ShowAllSchools As Boolean Implements ILKParameterPortalViewModel.ShowAllSchools
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return False
            Else
                Return LKParameterPortalModel.ShowAllSchools
            End If

        End Get
    End Property

    ''' <summary>
    ''' Override text for the ShowAllSchools key wins. Otherwise the language lookup gets "Show All
    ''' Schools" as its English wording.
    ''' </summary>
    ReadOnly Property ShowAllSchools_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("ShowAllSchools", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("ShowAllSchools", "Show All Schools")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the ShowAllSchools flag. Because the field is Boolean, an unspecified rule
    ''' leaves it shown whatever the flag's value.
    ''' </summary>
    ReadOnly Property ShowAllSchools_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ShowAllSchools")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'fall back
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag from the model. The design-mode or no-model guard forces it to False.
    ''' </summary>
    ReadOnly Property FilterSchoolsByTown As Boolean Implements ILKParameterPortalViewModel.FilterSchoolsByTown
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return False
            Else
                Return LKParameterPortalModel.FilterSchoolsByTown
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the FilterSchoolsByTown key, using the same override-then-language order as the
    ''' other labels.
    ''' </summary>
    ReadOnly Property FilterSchoolsByTown_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("FilterSchoolsByTown", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("FilterSchoolsByTown", "Filter Schools By Town")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unspecified rule means shown. Only an explicit Hide or an unrecognised rule value hides this
    ''' flag.
    ''' </summary>
    ReadOnly Property FilterSchoolsByTown_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FilterSchoolsByTown")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'fall back
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Integer code of the selected theme. The guard returns 1 rather than 0, so design mode and
    ''' the no-model case count as the first theme and Theme_Visible stays True for them.
    ''' </summary>
    ReadOnly Property Theme As Integer Implements ILKParameterPortalViewModel.Theme
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return 1
            Else
                Return LKParameterPortalModel.Theme
            End If

        End Get
    End Property

    ''' <summary>
    ''' Display text for Theme. A formatted-value override from UserGetFormattedValue wins;
    ''' otherwise the code is mapped to a fixed English name.
    ''' </summary>
    ReadOnly Property Theme_Formatted As String
        Get
            Dim output As String = ""
            ' When this reports True, output is returned as it is and the mapping below is
            ' skipped.
            Dim exists As Boolean = UserGetFormattedValue("Theme", output)
            If Not exists Then
                ' Reads the Theme property, not the model, so the guard's default of 1 yields
                ' "Dark" in design mode. Codes 1 to 4 each map to one name.
                Select Case Theme
                    Case 1
                        Return "Dark"
                    Case 2
                        Return "Blue"
                    Case 3
                        Return "Teal"
                    Case 4
                        Return "Blue with Light Heading and Footer"
                    ' Any other code, such as 0 or 5, yields an empty string rather than an error.
                    Case Else
                        Return ""
                End Select
            Else
                Return output
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the Theme key. Its English wording is the same word as the key.
    ''' </summary>
    ReadOnly Property Theme_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("Theme", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("Theme", "Theme")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean flags, Theme tests its own value when no rule is set.
    ''' </summary>
    ReadOnly Property Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For an Integer, Nothing compares as 0. With no rule, a model Theme of 0
                    ' hides the field while 3 leaves it visible; a code of 7 also stays visible,
                    ' though Theme_Formatted gives it an empty name.
                    If Theme = Nothing Then Return False
                Case Else
                    ' Any rule value other than the three named ones hides Theme, matching the
                    ' other visibility getters.
                    Return False
            End Select

            ' Reached only when the rule is Notspecified and Theme is nonzero.
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the individual Dark option, keyed Theme_Dark. It ignores the current Theme
    ''' value and consults only the user-code rule.
    ''' </summary>
    ReadOnly Property Theme_Dark_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme_Dark")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'fall back
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' Same rule, keyed Theme_Blue. Each option key and the Theme key are looked up separately, so
    ''' hiding one leaves the others unchanged.
    ''' </summary>
    ReadOnly Property Theme_Blue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme_Blue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'fall back
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' Option visibility for Teal, keyed Theme_Teal. An unspecified rule means shown.
    ''' </summary>
    ReadOnly Property Theme_Teal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme_Teal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'fall back
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' Key Theme_BlueLightHeading serves theme code 4, whose formatted name is "Blue with Light
    ''' Heading and Footer".
    ''' </summary>
    ReadOnly Property Theme_BlueLightHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme_BlueLightHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'fall back
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' String values return the model text as stored, which may be Nothing. The guard substitutes a
    ''' bracketed text naming the property.
    ''' </summary>
    ReadOnly Property ReturnURL As String Implements ILKParameterPortalViewModel.ReturnURL
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                ' This literal is nonempty, so ReturnURL_Visible treats the field as filled in
                ' design mode or when no model is set.
                Return "(ReturnURL Value)"
            Else
                Return LKParameterPortalModel.ReturnURL
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the ReturnURL key, with "Return URL" as the English wording.
    ''' </summary>
    ReadOnly Property ReturnURL_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("ReturnURL", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("ReturnURL", "Return URL")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' String fields add a content test to the unspecified case, so with no rule the element is
    ''' shown only when it has text.
    ''' </summary>
    ReadOnly Property ReturnURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReturnURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB's = on strings treats Nothing as equal to "", so a missing URL and an
                    ' empty one both hide the field when no rule is set. A Show rule still forces
                    ' it visible when empty.
                    If ReturnURL = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Privacy text from the model, or a bracketed text under the guard.
    ''' </summary>
    ReadOnly Property PrivacyText As String Implements ILKParameterPortalViewModel.PrivacyText
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(PrivacyText Value)"
            Else
                Return LKParameterPortalModel.PrivacyText
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for PrivacyText: the override text first, then the language lookup.
    ''' </summary>
    ReadOnly Property PrivacyText_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("PrivacyText", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("PrivacyText", "Privacy Text")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for PrivacyText. Show and Hide rules override the content test below.
    ''' </summary>
    ReadOnly Property PrivacyText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrivacyText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing text hides the field only under Notspecified; a Hide rule
                    ' hides it regardless of content.
                    If PrivacyText = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Privacy link text from the model. The guard returns a nonempty bracketed text instead.
    ''' </summary>
    ReadOnly Property PrivacyURL As String Implements ILKParameterPortalViewModel.PrivacyURL
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(PrivacyURL Value)"
            Else
                Return LKParameterPortalModel.PrivacyURL
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label lookup for the PrivacyURL key, with "Privacy URL" as the English wording.
    ''' </summary>
    ReadOnly Property PrivacyURL_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("PrivacyURL", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("PrivacyURL", "Privacy URL")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for PrivacyURL, with the same content test as the other string fields.
    ''' </summary>
    ReadOnly Property PrivacyURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrivacyURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, a blank or Nothing URL hides the field and any other text
                    ' shows it.
                    If PrivacyURL = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Text from the model, or a bracketed text in design mode or when no model is assigned.
    ''' </summary>
    ReadOnly Property AgeOfResponsibilityText As String Implements ILKParameterPortalViewModel.AgeOfResponsibilityText
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(AgeOfResponsibilityText Value)"
            Else
                Return LKParameterPortalModel.AgeOfResponsibilityText
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for AgeOfResponsibilityText, using the override text when present.
    ''' </summary>
    ReadOnly Property AgeOfResponsibilityText_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("AgeOfResponsibilityText", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("AgeOfResponsibilityText", "Age Of Responsibility Text")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AgeOfResponsibilityText, following the three-way rule.
    ''' </summary>
    ReadOnly Property AgeOfResponsibilityText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeOfResponsibilityText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the unspecified case looks at the text: "" or Nothing hides it.
                    If AgeOfResponsibilityText = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Page title from the model. The guard yields a bracketed text, which counts as filled for
    ''' EnrolPageTitle_Visible.
    ''' </summary>
    ReadOnly Property EnrolPageTitle As String Implements ILKParameterPortalViewModel.EnrolPageTitle
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(EnrolPageTitle Value)"
            Else
                Return LKParameterPortalModel.EnrolPageTitle
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the EnrolPageTitle key, with "Enrol Page Title" as the English wording.
    ''' </summary>
    ReadOnly Property EnrolPageTitle_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("EnrolPageTitle", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("EnrolPageTitle", "Enrol Page Title")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for EnrolPageTitle, with the content test on the title itself.
    ''' </summary>
    ReadOnly Property EnrolPageTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnrolPageTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty title with no rule hides the field; a rule of Show keeps it visible
                    ' anyway.
                    If EnrolPageTitle = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Enrolment text from the model, or a bracketed text under the guard.
    ''' </summary>
    ReadOnly Property EnrolText As String Implements ILKParameterPortalViewModel.EnrolText
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(EnrolText Value)"
            Else
                Return LKParameterPortalModel.EnrolText
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the EnrolText key, override first.
    ''' </summary>
    ReadOnly Property EnrolText_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("EnrolText", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("EnrolText", "Enrol Text")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for EnrolText, decided by rule first and content second.
    ''' </summary>
    ReadOnly Property EnrolText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnrolText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, empty or Nothing text returns False before the final
                    ' True is reached.
                    If EnrolText = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Text from the model, or a bracketed text in design mode or without a model.
    ''' </summary>
    ReadOnly Property NoteOfInterestText As String Implements ILKParameterPortalViewModel.NoteOfInterestText
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(NoteOfInterestText Value)"
            Else
                Return LKParameterPortalModel.NoteOfInterestText
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for NoteOfInterestText, falling back to "Note Of Interest Text".
    ''' </summary>
    ReadOnly Property NoteOfInterestText_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("NoteOfInterestText", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("NoteOfInterestText", "Note Of Interest Text")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for NoteOfInterestText, using the same rule-then-content order.
    ''' </summary>
    ReadOnly Property NoteOfInterestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A blank note hides the field only when no rule is set for its key.
                    If NoteOfInterestText = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Header band text from the model. The guard substitutes a nonempty bracketed text.
    ''' </summary>
    ReadOnly Property HeaderBandText As String Implements ILKParameterPortalViewModel.HeaderBandText
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(HeaderBandText Value)"
            Else
                Return LKParameterPortalModel.HeaderBandText
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the HeaderBandText key, with the override text winning over the language lookup.
    ''' </summary>
    ReadOnly Property HeaderBandText_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("HeaderBandText", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("HeaderBandText", "Header Band Text")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the header band text, with the content check in the unspecified case.
    ''' </summary>
    ReadOnly Property HeaderBandText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HeaderBandText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, the header band text field is hidden when the text is "" or
                    ' Nothing.
                    If HeaderBandText = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Footer band text from the model, or a bracketed text under the guard.
    ''' </summary>
    ReadOnly Property FooterBandText As String Implements ILKParameterPortalViewModel.FooterBandText
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(FooterBandText Value)"
            Else
                Return LKParameterPortalModel.FooterBandText
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the FooterBandText key, with "Footer Band Text" as the English wording.
    ''' </summary>
    ReadOnly Property FooterBandText_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("FooterBandText", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("FooterBandText", "Footer Band Text")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the footer band text, mirroring the header band rule.
    ''' </summary>
    ReadOnly Property FooterBandText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FooterBandText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, empty footer text hides the field and any other text shows it.
                    If FooterBandText = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag from the model. It is False in design mode or without a model.
    ''' </summary>
    ReadOnly Property HeaderLogoExists As Boolean Implements ILKParameterPortalViewModel.HeaderLogoExists
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return False
            Else
                Return LKParameterPortalModel.HeaderLogoExists
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the HeaderLogoExists key, override first.
    ''' </summary>
    ReadOnly Property HeaderLogoExists_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("HeaderLogoExists", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("HeaderLogoExists", "Header Logo Exists")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Boolean field, so there is no content test: with no rule the flag is shown even when it is
    ''' False.
    ''' </summary>
    ReadOnly Property HeaderLogoExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HeaderLogoExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'fall back
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag from the model. The guard forces it to False.
    ''' </summary>
    ReadOnly Property FooterLogoExists As Boolean Implements ILKParameterPortalViewModel.FooterLogoExists
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return False
            Else
                Return LKParameterPortalModel.FooterLogoExists
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the FooterLogoExists key, using the same lookup as the other labels.
    ''' </summary>
    ReadOnly Property FooterLogoExists_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("FooterLogoExists", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("FooterLogoExists", "Footer Logo Exists")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shown unless a Hide rule or an unrecognised rule value applies; the flag's own value is
    ''' never consulted.
    ''' </summary>
    ReadOnly Property FooterLogoExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FooterLogoExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'fall back
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read from the model, so unlike the other values it can be Nothing outside
    ''' design mode.
    ''' </summary>
    ReadOnly Property DetailedMedicalForm As Guid? Implements ILKParameterPortalViewModel.DetailedMedicalForm
        Get

            ' The guard returns a plain Guid, which converts to a Nullable that holds a value.
            ' DetailedMedicalForm_Visible therefore counts it as set in design mode.
            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' In this branch the model is already known to be non-null. The remaining test is
                ' whether its nullable Guid holds a value.
                If LKParameterPortalModel IsNot Nothing AndAlso
                   LKParameterPortalModel.DetailedMedicalForm IsNot Nothing Then
                    Return LKParameterPortalModel.DetailedMedicalForm
                Else
                    ' Nothing here becomes an empty Nullable(Of Guid), which is the state the
                    ' visibility test checks for.
                    Return Nothing
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the DetailedMedicalForm key, with "Detailed Medical Form" as the English wording.
    ''' </summary>
    ReadOnly Property DetailedMedicalForm_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("DetailedMedicalForm", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("DetailedMedicalForm", "Detailed Medical Form")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for DetailedMedicalForm. The unspecified case tests whether a form Guid is
    ''' present rather than testing text.
    ''' </summary>
    ReadOnly Property DetailedMedicalForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Is Nothing on a Nullable(Of Guid) is True when it holds no value. With no
                    ' rule, a missing form hides the field; any Guid present shows it.
                    If DetailedMedicalForm Is Nothing Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Disclaimer text from the model, or a bracketed text under the guard.
    ''' </summary>
    ReadOnly Property MedicalDisclaimer As String Implements ILKParameterPortalViewModel.MedicalDisclaimer
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(MedicalDisclaimer Value)"
            Else
                Return LKParameterPortalModel.MedicalDisclaimer
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the MedicalDisclaimer key, override first.
    ''' </summary>
    ReadOnly Property MedicalDisclaimer_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("MedicalDisclaimer", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("MedicalDisclaimer", "Medical Disclaimer")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for MedicalDisclaimer, decided by rule first and content second.
    ''' </summary>
    ReadOnly Property MedicalDisclaimer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalDisclaimer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, an empty or Nothing disclaimer is hidden.
                    If MedicalDisclaimer = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Link text from the model. The guard returns a nonempty bracketed text.
    ''' </summary>
    ReadOnly Property MedicalDisclaimerURL As String Implements ILKParameterPortalViewModel.MedicalDisclaimerURL
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(MedicalDisclaimerURL Value)"
            Else
                Return LKParameterPortalModel.MedicalDisclaimerURL
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for MedicalDisclaimerURL, falling back to "Medical Disclaimer URL".
    ''' </summary>
    ReadOnly Property MedicalDisclaimerURL_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("MedicalDisclaimerURL", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("MedicalDisclaimerURL", "Medical Disclaimer URL")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the disclaimer link, with the same content test as the other string fields.
    ''' </summary>
    ReadOnly Property MedicalDisclaimerURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalDisclaimerURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A blank link hides the field only when no rule is set; Hide and Show rules
                    ' bypass this test.
                    If MedicalDisclaimerURL = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Text from the model, or a bracketed text in design mode or without a model.
    ''' </summary>
    ReadOnly Property AccessRequirementText As String Implements ILKParameterPortalViewModel.AccessRequirementText
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(AccessRequirementText Value)"
            Else
                Return LKParameterPortalModel.AccessRequirementText
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the AccessRequirementText key, using the override text when one exists.
    ''' </summary>
    ReadOnly Property AccessRequirementText_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("AccessRequirementText", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("AccessRequirementText", "Access Requirement Text")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AccessRequirementText, following the three-way rule plus the content test.
    ''' </summary>
    ReadOnly Property AccessRequirementText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AccessRequirementText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, "" or Nothing hides the access requirement text.
                    If AccessRequirementText = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Text from the model. The guard substitutes a bracketed text, so the field counts as filled
    ''' in design mode.
    ''' </summary>
    ReadOnly Property AdditionalMedicalText As String Implements ILKParameterPortalViewModel.AdditionalMedicalText
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(AdditionalMedicalText Value)"
            Else
                Return LKParameterPortalModel.AdditionalMedicalText
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the AdditionalMedicalText key, with "Additional Medical Text" as the English
    ''' wording.
    ''' </summary>
    ReadOnly Property AdditionalMedicalText_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("AdditionalMedicalText", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("AdditionalMedicalText", "Additional Medical Text")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AdditionalMedicalText, decided by rule first and content second.
    ''' </summary>
    ReadOnly Property AdditionalMedicalText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalMedicalText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, the field is hidden when the text is empty.
                    If AdditionalMedicalText = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Question text from the model, or a bracketed text under the guard.
    ''' </summary>
    ReadOnly Property HireRequiredQuestion As String Implements ILKParameterPortalViewModel.HireRequiredQuestion
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(HireRequiredQuestion Value)"
            Else
                Return LKParameterPortalModel.HireRequiredQuestion
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the HireRequiredQuestion key, override first.
    ''' </summary>
    ReadOnly Property HireRequiredQuestion_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("HireRequiredQuestion", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("HireRequiredQuestion", "Hire Required Question")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the hire question, with the content test applied when no rule is set.
    ''' </summary>
    ReadOnly Property HireRequiredQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRequiredQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty question hides the field only when no rule is set; a Show rule
                    ' displays it even blank.
                    If HireRequiredQuestion = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Question text from the model. The guard yields a nonempty bracketed text.
    ''' </summary>
    ReadOnly Property GenderQuestion As String Implements ILKParameterPortalViewModel.GenderQuestion
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(GenderQuestion Value)"
            Else
                Return LKParameterPortalModel.GenderQuestion
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for GenderQuestion, falling back to "Gender Question".
    ''' </summary>
    ReadOnly Property GenderQuestion_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("GenderQuestion", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("GenderQuestion", "Gender Question")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the gender question, following the same rule-then-content order.
    ''' </summary>
    ReadOnly Property GenderQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GenderQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, "" or Nothing hides the gender question.
                    If GenderQuestion = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Question text from the model, or a bracketed text in design mode or without a model.
    ''' </summary>
    ReadOnly Property PronounQuestion As String Implements ILKParameterPortalViewModel.PronounQuestion
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(PronounQuestion Value)"
            Else
                Return LKParameterPortalModel.PronounQuestion
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the PronounQuestion key, using the override text when one exists.
    ''' </summary>
    ReadOnly Property PronounQuestion_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("PronounQuestion", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("PronounQuestion", "Pronoun Question")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the pronoun question. Rules take precedence over its content.
    ''' </summary>
    ReadOnly Property PronounQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PronounQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A blank pronoun question is hidden only when no rule is set for its key.
                    If PronounQuestion = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Sub text from the model, or a bracketed text under the guard.
    ''' </summary>
    ReadOnly Property AccessRequirementSubText As String Implements ILKParameterPortalViewModel.AccessRequirementSubText
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(AccessRequirementSubText Value)"
            Else
                Return LKParameterPortalModel.AccessRequirementSubText
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for AccessRequirementSubText, with "Access Requirement Sub Text" as the English
    ''' wording.
    ''' </summary>
    ReadOnly Property AccessRequirementSubText_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("AccessRequirementSubText", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("AccessRequirementSubText", "Access Requirement Sub Text")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' The sub text has its own key, so it can be hidden or shown separately from
    ''' AccessRequirementText.
    ''' </summary>
    ReadOnly Property AccessRequirementSubText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AccessRequirementSubText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, an empty sub text hides the field even when the main access
                    ' text is shown.
                    If AccessRequirementSubText = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Sub text from the model. The guard substitutes a bracketed text naming the property.
    ''' </summary>
    ReadOnly Property AdditionalMedicalSubText As String Implements ILKParameterPortalViewModel.AdditionalMedicalSubText
        Get

            If Bootstrapper.IsDesignMode OrElse LKParameterPortalModel Is Nothing Then
                Return "(AdditionalMedicalSubText Value)"
            Else
                Return LKParameterPortalModel.AdditionalMedicalSubText
            End If

        End Get
    End Property

    ''' <summary>
    ''' Label for the AdditionalMedicalSubText key, override first.
    ''' </summary>
    ReadOnly Property AdditionalMedicalSubText_Label As String
        Get
            Dim output As String = ""
            Dim exists As Boolean = UserGetLabelDsc("AdditionalMedicalSubText", output)
            If Not exists Then
                Return XperiosLanguage.GetLanguageString("AdditionalMedicalSubText", "Additional Medical Sub Text")
            Else
                Return output
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AdditionalMedicalSubText, keyed separately from AdditionalMedicalText.
    ''' </summary>
    ReadOnly Property AdditionalMedicalSubText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalMedicalSubText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, the field is hidden when the sub text is "" or Nothing.
                    If AdditionalMedicalSubText = "" Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

#End Region

#Region "DisplayName"

    ''' <summary>
    ''' Overrides the base display name by delegating to GetDisplayName. No model field is read
    ''' here, so the design-mode guard used elsewhere does not apply.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

#End Region

#Region "Data Load"


#End Region

End Class
