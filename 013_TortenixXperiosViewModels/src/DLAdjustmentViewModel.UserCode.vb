' Exposes fields of the pupil record reached through PupilID_PupilLK as read-only, bindable
' properties on DLAdjustmentViewModel. Fields are grouped as a value getter plus _Label and
' _Visible getters, and a _Formatted getter for the date and coded fields. Value getters return
' fixed placeholders in design mode; otherwise they read through PupilID_PupilLK and fall back to
' Nothing, or 0 for the integer field, when no pupil is loaded. Label, formatted and visibility
' getters first give UserGetLabelDsc, UserGetFormattedValue or UserCodeCheckVisibility a chance to
' override, keyed by the property name as a string, before applying their built-in defaults.
Option Infer Off

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Core.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Visibility uses a three-way rule. An override of False or True wins outright. ViewModel
    ''' defers to this class: under EmptyViewOnNull the field hides when it has no value, and in any
    ''' other view mode it shows.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible() As Boolean
        Get
            ' The key passed to UserCodeCheckVisibility is the property name without the _Visible
            ' suffix, so an override must use exactly this string.
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' Under EmptyViewOnNull a missing value hides the field, so an empty form
                        ' does not show blank rows.
                        If Me.PupilID_Disability8 Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Any enum value not matched above hides the field instead of showing it.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to column SchoolYearOffset of tblPupil, the same
    ''' column the value is read from below.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset() As Integer
        Get
            ' Design mode returns 1, not 0, so the field counts as filled and stays visible in the
            ' designer even under EmptyViewOnNull.
            If Bootstrapper.IsDesignMode Then Return 1
            ' When no pupil is loaded the result is 0, so a real offset of 0 cannot be told apart
            ' from a missing pupil here.
            Return If(Me.PupilID_PupilLK Is Nothing, 0, Me.PupilID_PupilLK.SchoolYearOffset)
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label() As String
        Get
            Dim pLabelDsc As String = ""
            ' If UserGetLabelDsc returns True, whatever pLabelDsc holds after the call is the
            ' label, so an override must fill it. On False, the language lookup below runs.
            If Me.UserGetLabelDsc("PupilID_SchoolYearOffset", pLabelDsc) Then Return pLabelDsc
            ' The language table is looked up by the column name, and the English text is the
            ' default when no translation is found.
            Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' Zero counts as empty here. An offset of 0 hides the field under
                        ' EmptyViewOnNull, while 1 or -1 shows it.
                        If Me.PupilID_SchoolYearOffset = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare() As String
        Get
            ' The design-mode code "N" is one the formatter knows, so the designer shows "No".
            If Bootstrapper.IsDesignMode Then Return "N"
            ' Returns Nothing when no pupil is loaded, and the pupil's stored code otherwise.
            ' MaxLength:=1 on the attribute matches the single-letter codes mapped below.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.BeenInCare)
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Formatted() As String
        Get
            Dim pReturnValue As String = ""
            ' A formatted-value override takes priority over the built-in code mapping.
            If Me.UserGetFormattedValue("PupilID_BeenInCare", pReturnValue) Then Return pReturnValue
            ' A missing code formats as an empty string rather than going through the mapping.
            If Me.PupilID_BeenInCare Is Nothing Then Return ""
            ' The stored letter is mapped to display text. For example, "P" gives "Prefer not to
            ' say", while a code outside N/P/Y such as "X" falls through and returns "".
            Select Case Me.PupilID_BeenInCare
                Case "N" : Return "No"
                Case "P" : Return "Prefer not to say"
                Case "Y" : Return "Yes"
            End Select
            Return ""
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_BeenInCare", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' VB string equality treats Nothing as equal to "", so this hides the
                        ' field both when no pupil is loaded and when the code is blank.
                        If Me.PupilID_BeenInCare = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The per-option flags for BeenInCare return True in ViewModel mode whatever the value or view
    ''' mode, so only a UserCodeCheckVisibility override can hide them.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible() As Boolean
        Get
            ' The override key is this property's name as spelled, so overrides must use the same
            ' spelling.
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare() As String
        Get
            ' The design-mode placeholder is non-empty, so the field is visible in the designer
            ' under EmptyViewOnNull.
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"
            ' MaxLength:=50 on the attribute limits the editor's input. The getter only passes the
            ' stored text through, or Nothing when no pupil is loaded.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.TimeInCare)
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_TimeInCare", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' Both Nothing and "" hide the field under EmptyViewOnNull, because VB
                        ' string equality treats them as the same.
                        If Me.PupilID_TimeInCare = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer() As Boolean
        Get
            ' Returning Nothing from a Boolean property gives False, so the designer shows an
            ' unticked value.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' The If operator's result is Boolean, so the Nothing branch becomes False. A missing
            ' pupil therefore looks the same as a pupil who is not a young carer.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.YoungCarer)
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_YoungCarer", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                    Else
                    End If
                    ' A Boolean is never empty, so in ViewModel mode this field is shown whatever
                    ' the view mode.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID() As System.Nullable(Of Guid)
        Get
            ' Design mode returns a fixed Guid rather than Nothing, so the field counts as filled
            ' and stays visible in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result is Nothing both when no pupil is loaded and when the pupil has no
            ' Contact1ID. Callers cannot tell these two cases apart.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.Contact1ID)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact1ID", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1ID")
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' Is Nothing on a Nullable(Of Guid) tests for a missing value, so under
                        ' EmptyViewOnNull the field hides when the pupil has no first contact.
                        If Me.PupilID_Contact1ID Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Mirrors Contact1ID. Nothing covers both a missing pupil and an unset second contact.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.Contact2ID)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact2ID", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2ID")
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' A missing second contact hides this field under EmptyViewOnNull.
                        If Me.PupilID_Contact2ID Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType() As System.Nullable(Of Guid)
        Get
            ' Gives a non-Nothing Guid in design mode so the relationship field renders.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Passes the pupil's first-contact relationship Guid straight through. The Guid is not
            ' resolved to text here.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.Contact1RelationshipType)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact1RelationshipType", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' Hidden under EmptyViewOnNull when the pupil has no relationship recorded
                        ' for contact 1.
                        If Me.PupilID_Contact1RelationshipType Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same pass-through for contact 2. The value is Nothing when no pupil is loaded or
            ' none is recorded.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.Contact2RelationshipType)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact2RelationshipType", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2Relationship Type")
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' Hidden under EmptyViewOnNull when no relationship is recorded for
                        ' contact 2.
                        If Me.PupilID_Contact2RelationshipType Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment() As String
        Get
            ' The non-empty design-mode placeholder keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(EducationEstablishment Value)"
            ' The establishment text is passed through unchanged. MaxLength:=250 only constrains
            ' the editor.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.EducationEstablishment)
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_EducationEstablishment", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' Nothing and "" both hide the field under EmptyViewOnNull.
                        If Me.PupilID_EducationEstablishment = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate() As System.Nullable(Of Date)
        Get
            ' A fixed design-time date gives the formatter below something to render.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.ContactShareInfoQuestionDate)
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted() As String
        Get
            Dim pReturnValue As String = ""
            ' A formatted-value override wins over the built-in date pattern.
            If Me.UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", pReturnValue) Then Return pReturnValue
            ' A missing date formats as "" rather than passing a null into String.Format.
            If Me.PupilID_ContactShareInfoQuestionDate Is Nothing Then Return ""
            ' Formats with the UI culture, so month abbreviations follow the display language. For
            ' example, 1 Jan 2000 gives "01-Jan-00" in an English UI culture.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' Hidden under EmptyViewOnNull when the pupil has no question date.
                        If Me.PupilID_ContactShareInfoQuestionDate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed() As Boolean
        Get
            ' Nothing in a Boolean getter is False, so the designer shows an unticked box.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' The Nothing branch becomes False, so "no pupil" and "sharing not allowed" read the
            ' same.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.Contact1ShareInfoAllowed)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                    Else
                    End If
                    ' A Boolean always has a value, so in ViewModel mode the flag is always shown.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' Contact 2 works like contact 1. A missing pupil reads as False.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.Contact2ShareInfoAllowed)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                    Else
                    End If
                    ' The flag is shown in ViewModel mode regardless of view mode, because a
                    ' Boolean is never empty.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode() As String
        Get
            ' The design-mode placeholder is longer than MaxLength:=3, but the attribute limits
            ' only editor input and does not affect this getter.
            If Bootstrapper.IsDesignMode Then Return "(NationalityCode Value)"
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.NationalityCode)
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_NationalityCode", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' Hidden under EmptyViewOnNull when the code is Nothing or "".
                        If Me.PupilID_NationalityCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup() As System.Nullable(Of Guid)
        Get
            ' A fixed design-mode Guid keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns the pupil's ethnic group as a Guid, or Nothing when no pupil is loaded or
            ' none is recorded.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.EthnicGroup)
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_EthnicGroup", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' Hidden under EmptyViewOnNull when no ethnic group Guid is present.
                        If Me.PupilID_EthnicGroup Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB() As System.Nullable(Of Date)
        Get
            ' A fixed design-time date lets the DOB formatter show a sample.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when no pupil is loaded or the pupil has no date of birth recorded.
            Return If(Me.PupilID_PupilLK Is Nothing, Nothing, Me.PupilID_PupilLK.DOB)
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Formatted() As String
        Get
            Dim pReturnValue As String = ""
            If Me.UserGetFormattedValue("PupilID_DOB", pReturnValue) Then Return pReturnValue
            ' A missing birth date formats as an empty string.
            If Me.PupilID_DOB Is Nothing Then Return ""
            ' Uses the same dd-MMM-yy pattern and UI culture as the question date. For example, a
            ' birth date of 5 Mar 2012 shows as "05-Mar-12" under an English UI culture.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_DOB)
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Label() As String
        Get
            Dim pLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_DOB", pLabelDsc) Then Return pLabelDsc
            Return XperiosLanguage.GetLanguageString("DOB", "DOB")
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModel
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EmptyViewOnNull Then
                        ' Hidden under EmptyViewOnNull when no date of birth is present.
                        If Me.PupilID_DOB Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
