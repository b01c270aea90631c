' Supplies read-only display data for an audition screen, taken from related academic year,
' activity level, activity section, ledger code and additional information form records, each
' reached through an object such as AcademicYear_AcademicYearLK. Each field is a small group of
' properties: a value getter, and optional _Formatted, _Label and _Visible companions. The value
' getter returns a fixed sample under Bootstrapper.IsDesignMode, otherwise reads the related
' object, and gives Nothing when that object is absent. The companions first call the
' UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility hook with the field's prefixed
' name, and use built-in rules only when the hook declines. In card view a _Visible getter calls
' its value getter again, so visibility always follows the currently loaded object.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class AuditionViewModel

#Region "Fields"
#Region "Academic year"
    ''' <summary>
    ''' The hook's answer decides first, and Hide and Show are final. The built-in rule runs only
    ''' for Notspecified. In card view the field is hidden while
    ''' AcademicYear_OpenOrganisationInvoicing is Nothing, and in any other view mode it is shown.
    ''' Any enum value not listed falls to Case Else and hides the field, and the same holds for
    ''' every Select in this file.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only card view hides empty values. Every other view mode shows the field
                    ' whatever its value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Is Nothing is the emptiness test here, so only a missing value hides the
                        ' field; any stored value, whatever it is, keeps it visible.
                        If Me.AcademicYear_OpenOrganisationInvoicing Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' An unrecognised CheckVisibilityEnum value hides the field rather than showing
                ' it.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VSEditor pairs the property with the tblAcademicYear table and its OpenIndividualInvoicing
    ''' column. The property has no setter, so it only reflects what the related object holds.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing() As Date?
        Get
            ' In design mode a fixed sample date is returned so bound controls show something. The
            ' string literal becomes a Date? through Visual Basic's implicit conversion, which
            ' compiles only with Option Strict off.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' With no AcademicYear_AcademicYearLK loaded the result is Nothing. That leaves
                ' the _Formatted text empty and makes the card-view _Visible flag False.
                If AcademicYear_AcademicYearLK Is Nothing Then
                    Return Nothing
                Else
                    Return AcademicYear_AcademicYearLK.OpenIndividualInvoicing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds display text for the date. The standard format is dd-MMM-yy, with month names taken
    ''' from the thread's CurrentUICulture. For example, 1 January 2000 shows as "01-Jan-00" under
    ''' an English UI culture, and the two-digit year drops the century.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted() As String
        Get
            Dim retVal As String = ""
            ' If UserGetFormattedValue returns True, retVal is returned as-is and the standard
            ' date format is skipped, even when the date is missing.
            If UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", retVal) Then Return retVal
            'standard format
            If AcademicYear_OpenIndividualInvoicing IsNot Nothing Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
            ' Reached when the hook declined and the date is Nothing, so the result is the initial
            ' empty string.
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup works in two stages. First comes a per-field override through
    ''' UserGetLabelDsc, then a language lookup whose key is the bare column name
    ''' "OpenIndividualInvoicing", with the English text passed as the second argument.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label() As String
        Get
            Dim retVal As String = ""
            ' The override is keyed on the prefixed name, while the language key drops the prefix.
            ' So an override targets this property alone, but a translation applies to every
            ' property that uses the same key.
            If UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
        End Get
    End Property

    ''' <summary>
    ''' Example: when the hook gives Notspecified in card view and no academic year is loaded, the
    ''' value is Nothing and the result is False. In any other view mode the same state gives True.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        If Me.AcademicYear_OpenIndividualInvoicing Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only mirror of the OpenOrganisationApplicationInvoicing column of tblAcademicYear, as
    ''' named in VSEditor.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing() As Date?
        Get
            ' The sample string converts implicitly to Date? in the same way as the other
            ' design-mode dates.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' A missing academic year object yields Nothing rather than an exception, and the
                ' companion properties treat that as empty.
                If AcademicYear_AcademicYearLK Is Nothing Then
                    Return Nothing
                Else
                    Return AcademicYear_AcademicYearLK.OpenOrganisationApplicationInvoicing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same formatting order as the other dates: hook first, then dd-MMM-yy in the UI culture, then
    ''' an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted() As String
        Get
            Dim retVal As String = ""
            ' A hook returning True wins outright, so custom text can appear even for an empty
            ' date.
            If UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", retVal) Then Return retVal
            'standard format
            If AcademicYear_OpenOrganisationApplicationInvoicing IsNot Nothing Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
            ' Only reached for a missing date when the hook declined, so the text is "".
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Caption for the organisation application invoicing date. A UserGetLabelDsc override by
    ''' prefixed name comes first, then the language key "OpenOrganisationApplicationInvoicing".
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label() As String
        Get
            Dim retVal As String = ""
            ' Keyed on the prefixed field name, so this override cannot collide with the
            ' individual application date's override.
            If UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
        End Get
    End Property

    ''' <summary>
    ''' The card-view default hides the field while the date is Nothing. Every other view mode shows
    ''' it, and Hide or Show from the hook overrides both.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Calls the value getter again, so the answer follows the currently loaded
                        ' academic year object rather than a cached value.
                        If Me.AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only mirror of the OpenIndividualApplicationInvoicing column, taken from the same
    ''' academic year object as the other three invoicing dates.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing() As Date?
        Get
            ' Design-mode sample, converted implicitly from the string literal.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' With no academic year loaded, Nothing is returned, so Formatted becomes "" and
                ' card-view visibility becomes False.
                If AcademicYear_AcademicYearLK Is Nothing Then
                    Return Nothing
                Else
                    Return AcademicYear_AcademicYearLK.OpenIndividualApplicationInvoicing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then dd-MMM-yy under CurrentUICulture; for example, 15 March 2024 gives
    ''' "15-Mar-24" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted() As String
        Get
            Dim retVal As String = ""
            ' When UserGetFormattedValue returns True its retVal is returned without applying the
            ' standard format.
            If UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", retVal) Then Return retVal
            'standard format
            If AcademicYear_OpenIndividualApplicationInvoicing IsNot Nothing Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
            ' An absent date with no hook text gives the initial empty string.
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Language key "OpenIndividualApplicationInvoicing" with English default text; a
    ''' UserGetLabelDsc override by the prefixed name comes first.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
        End Get
    End Property

    ''' <summary>
    ''' Same visibility order as the other dates: the hook decides first, then card view tests the
    ''' date for Nothing, and every other view mode shows the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Nothing here means either no academic year object or no stored date;
                        ' both hide the field in card view.
                        If Me.AcademicYear_OpenIndividualApplicationInvoicing Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The language key "Archive" is shared by the archive caption of every section in this file,
    ''' so one translation changes them all. UserGetLabelDsc can still override each one separately
    ''' through its prefixed name, such as "AcademicYear_Archive".
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the value fields, the Notspecified case reads no value, and both branches of the
    ''' view-mode test return True. So only the hook's Hide, or an unrecognised enum value, hides
    ''' the archive field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Always shown for card view
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "Activity level"
    ''' <summary>
    ''' VSEditor records the tblActivityLevel column and a MaxLength of 100. The property itself
    ''' only returns the description from the related object.
    ''' </summary>
    <VSEditor("tblActivityLevel", "ActivityLevelDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc() As String
        Get
            ' The placeholder text is non-empty, so in design mode the card-view visibility test
            ' shows the field.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityLevelDsc Value)"
            Else
                ' When no activity level object is loaded, Nothing is returned.
                If ActivityLevel_ActivityLevelLK Is Nothing Then
                    Return Nothing
                Else
                    Return ActivityLevel_ActivityLevelLK.ActivityLevelDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the activity level description. The override comes first, then the language key
    ''' "ActivityLevelDsc" with the default "Activity Level".
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ActivityLevel_ActivityLevelDsc", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("ActivityLevelDsc", "Activity Level")
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, card view hides an empty description and every other view
    ''' mode shows it.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel_ActivityLevelDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Visual Basic's string = treats Nothing as equal to "". So both a missing
                        ' activity level and an empty stored description hide the field in card
                        ' view, where an Is Nothing test would catch only the first.
                        If Me.ActivityLevel_ActivityLevelDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shared "Archive" language key as the other sections, overridable per field through
    ''' "ActivityLevel_Archive".
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Archive_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ActivityLevel_Archive", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the result is True in every view mode, so only an explicit Hide from the
    ''' hook, or an unrecognised enum value, hides it.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Always shown for card view
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "Activity section"
    ''' <summary>
    ''' Description from tblActivitySection, limited by VSEditor to 200 characters.
    ''' </summary>
    <VSEditor("tblActivitySection", "ActivitySectionDsc", MaxLength:=200)>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivitySectionDsc Value)"
            Else
                ' With no activity section object loaded the description is Nothing, which the
                ' card-view test below treats as empty.
                If ActivitySection_ActivitySectionLK Is Nothing Then
                    Return Nothing
                Else
                    Return ActivitySection_ActivitySectionLK.ActivitySectionDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language key "ActivitySectionDsc", default "Activity Section", after any override from
    ''' UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ActivitySection_ActivitySectionDsc", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("ActivitySectionDsc", "Activity Section")
        End Get
    End Property

    ''' <summary>
    ''' Notspecified in card view shows the field only for a non-empty description. Other view modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Nothing and "" both compare equal to "" here, so either hides the field.
                        If Me.ActivitySection_ActivitySectionDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The narrative column carries a MaxLength of 2000 in VSEditor, the largest text limit in this
    ''' file.
    ''' </summary>
    <VSEditor("tblActivitySection", "ActivitySectionNarrative", MaxLength:=2000)>
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative() As String
        Get
            ' Design-mode placeholder; being non-empty, it keeps the field visible in card view
            ' while designing.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivitySectionNarrative Value)"
            Else
                ' Both the description and the narrative come from the same activity section
                ' object, so one missing object empties both fields.
                If ActivitySection_ActivitySectionLK Is Nothing Then
                    Return Nothing
                Else
                    Return ActivitySection_ActivitySectionLK.ActivitySectionNarrative
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption key "ActivitySectionNarrative", default "Activity Section Narrative", after any
    ''' per-field override.
    ''' </summary>
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ActivitySection_ActivitySectionNarrative", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("ActivitySectionNarrative", "Activity Section Narrative")
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the description: in card view a narrative that is Nothing or "" hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionNarrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' A narrative made only of spaces is not equal to "", so it keeps the
                        ' field visible in card view.
                        If Me.ActivitySection_ActivitySectionNarrative = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the shared "Archive" language key; the per-field override name is
    ''' "ActivitySection_Archive".
    ''' </summary>
    Public ReadOnly Property ActivitySection_Archive_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ActivitySection_Archive", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility resolves to True without checking ViewMode's outcome, because both
    ''' branches agree.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Always shown for card view
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "Ledger code"
    ''' <summary>
    ''' Ledger code description, limited by VSEditor to 50 characters.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LedgerCodeDsc Value)"
            Else
                ' All three ledger code fields read LedgerCode_LedgerCodeLK, so when it is absent
                ' every one of them falls back to its empty value.
                If LedgerCode_LedgerCodeLK Is Nothing Then
                    Return Nothing
                Else
                    Return LedgerCode_LedgerCodeLK.LedgerCodeDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language key "LedgerCodeDsc" with the default caption "Ledger Code".
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeDsc", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
        End Get
    End Property

    ''' <summary>
    ''' The card-view default hides an empty or missing description.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' The = comparison with "" also matches Nothing, covering the
                        ' missing-object case.
                        If Me.LedgerCode_LedgerCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Ledger code reference column, also limited by VSEditor to 50 characters.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef() As String
        Get
            ' Non-empty placeholder, so the card-view test shows the reference in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(LedgerCodeRef Value)"
            Else
                If LedgerCode_LedgerCodeLK Is Nothing Then
                    Return Nothing
                Else
                    Return LedgerCode_LedgerCodeLK.LedgerCodeRef
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption key "LedgerCodeRef", default "Ledger Code Ref", after any UserGetLabelDsc override.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeRef", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
        End Get
    End Property

    ''' <summary>
    ''' Visible in card view only when the reference is non-empty; other view modes always show it
    ''' unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        If Me.LedgerCode_LedgerCodeRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The integer ledger code type, interpreted through LedgerCodeModel.LedgerCodeTypeEnum in the
    ''' formatter below.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public ReadOnly Property LedgerCode_LedgerCodeType() As Integer
        Get
            ' The design sample 10 is formatted through the same Select as real values. It is
            ' non-zero, so card-view visibility shows it.
            If Bootstrapper.IsDesignMode Then
                Return 10
            Else
                If LedgerCode_LedgerCodeLK Is Nothing Then
                    ' Returning Nothing from an Integer property yields 0. A missing ledger code
                    ' object therefore looks the same as a stored type of 0.
                    Return Nothing
                Else
                    Return LedgerCode_LedgerCodeLK.LedgerCodeType
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the type number into text. The hook comes first, then a fixed English name for each
    ''' known member; these names are not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted() As String
        Get
            Dim retVal As String = ""
            ' When the hook returns True its text replaces the built-in member names.
            If UserGetFormattedValue("LedgerCode_LedgerCodeType", retVal) Then Return retVal
            'standard format
            Select Case LedgerCode_LedgerCodeType
                ' The integer is compared directly with the enum members, so only values equal to
                ' Asset or Income get a name.
                Case LedgerCodeModel.LedgerCodeTypeEnum.Asset
                    Return "Asset"
                Case LedgerCodeModel.LedgerCodeTypeEnum.Income
                    Return "Income"
                ' Any other number, including the 0 from a missing object unless a member equals
                ' 0, gives an empty string.
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Language key "LedgerCodeType", default "Ledger Code Type".
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeType", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified, card view hides a zero type and every other view mode shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' = Nothing on an Integer compares with 0. So in card view a type of 0, or
                        ' a missing ledger code, hides the field, while for example 10 shows it.
                        If Me.LedgerCode_LedgerCodeType = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Asset member, keyed by the type field name plus the member name. The
    ''' default ignores view mode and the current value, so an unspecified setting is shown.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same default as Asset but for Income: shown unless the hook says Hide or returns an
    ''' unrecognised value.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Shared "Archive" language key; the per-field override name is "LedgerCode_Archive".
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("LedgerCode_Archive", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' As in the other sections, Notspecified shows the archive field in every view mode.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Always shown for card view
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "Additional information form"
    ''' <summary>
    ''' Form description from tblTortenixForm, limited by VSEditor to 100 characters, read through
    ''' AdditionalInformationForm_TortenixFormLK.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                ' With no form object loaded the description is Nothing and the form type below is
                ' 0.
                If AdditionalInformationForm_TortenixFormLK Is Nothing Then
                    Return Nothing
                Else
                    Return AdditionalInformationForm_TortenixFormLK.TortenixFormDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Language key "TortenixFormDsc", default "Tortenix Form", after any per-field override.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
        End Get
    End Property

    ''' <summary>
    ''' In card view the field is hidden when the description is Nothing or ""; other view modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        If Me.AdditionalInformationForm_TortenixFormDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The integer form type, named through TortenixFormModel.TortenixFormTypeEnum in the formatter
    ''' below.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType() As Integer
        Get
            ' Sample value 1 in design mode; it is non-zero, so card view shows it, and its text
            ' comes from whichever member equals 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If AdditionalInformationForm_TortenixFormLK Is Nothing Then
                    ' Nothing in an Integer property gives 0, which card-view visibility treats as
                    ' empty.
                    Return Nothing
                Else
                    Return AdditionalInformationForm_TortenixFormLK.TortenixFormType
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps eight named form types to fixed English text, after the UserGetFormattedValue hook has
    ''' had first refusal.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted() As String
        Get
            Dim retVal As String = ""
            ' Custom text from the hook bypasses every fixed name below.
            If UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", retVal) Then Return retVal
            'standard format
            Select Case AdditionalInformationForm_TortenixFormType
                Case TortenixFormModel.TortenixFormTypeEnum.AuditionApplication
                    Return "Audition Application"
                Case TortenixFormModel.TortenixFormTypeEnum.EventApplication
                    Return "Event Application"
                Case TortenixFormModel.TortenixFormTypeEnum.ExamApplication
                    Return "Exam Application"
                Case TortenixFormModel.TortenixFormTypeEnum.GroupApplication
                    Return "Group Application"
                Case TortenixFormModel.TortenixFormTypeEnum.TuitionApplication
                    Return "Tuition Application"
                Case TortenixFormModel.TortenixFormTypeEnum.HireApplication
                    Return "Hire Application"
                Case TortenixFormModel.TortenixFormTypeEnum.RecordCard
                    Return "Record Card"
                Case TortenixFormModel.TortenixFormTypeEnum.NoteOfInterest
                    Return "Note Of Interest"
                ' An unmatched number, including 0 when no member equals it, formats as an empty
                ' string.
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Language key "TortenixFormType", default "Tortenix Form Type".
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", retVal) Then Return retVal
            Return XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Under Notspecified in card view, a zero form type hides the field.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Compares the integer with 0, so a missing form object hides the field in
                        ' card view.
                        If Me.AdditionalInformationForm_TortenixFormType = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for one form type member, keyed
    ''' "AdditionalInformationForm_TortenixFormType_AuditionApplication". Unspecified means shown,
    ''' with no view-mode or value test.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the EventApplication member: only Hide, or an unrecognised enum value, returns
    ''' False.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ExamApplication member visibility, defaulting to shown when the hook gives Notspecified.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' GroupApplication member visibility, with the same hook-first rule and a shown default.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TuitionApplication member visibility; unaffected by the current form type or view mode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' HireApplication member visibility, controlled only by the hook's answer for its key.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' RecordCard member visibility, defaulting to shown when the hook leaves it unspecified.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
