' Supplies read-only display properties for two subsidy records, reached through
' TuitionSubsidy_SubsidyLK and HireSubsidy_SubsidyLK, with most fields paired with _Label and
' _Visible getters and some with a _Formatted getter. Value getters return fixed sample data when
' Bootstrapper.IsDesignMode is set. Otherwise they read the lookup through ?. and fall back to 0,
' False, Guid.Empty or Nothing when it is absent. Label and formatted getters first pass a
' prefixed field key to a user hook (UserGetLabelDsc or UserGetFormattedValue) and only use a
' language string or default formatting when the hook returns False. Visibility getters ask
' UserCodeCheckVisibility for that same key: Hide and Show decide outright, while Notspecified
' falls to a per-field default that for some fields depends on ViewMode and on the current value.
' No getter shown stores a result, so each read recomputes from the lookup and the hooks.
Imports Tortenix.Xperios.Core

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "UC View Model Properties"
#Region "TuitionSubsidy"
    ''' <summary>
    ''' Visibility of the PercentageSubsidy entry for the tuition subsidy type. Unlike the
    ''' field-level getters below, Notspecified returns True directly without looking at ViewMode,
    ''' so under the default only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            ' The key carries the TuitionSubsidy_ prefix, so the hook can treat this entry apart
            ' from the HireSubsidy_ entry further down that has the same suffix.
            Select Case UserCodeCheckVisibility("TuitionSubsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any CheckVisibilityEnum value other than the three named ones lands here and
                ' hides the entry, so an unlisted value defaults to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the percentage entry: Hide gives False, Show or Notspecified gives
    ''' True, and any other value gives False.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy_SubsidyType_ValueSubsidy")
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
    ''' The VSEditor attribute names tblSubsidy and its SubsidyValue column; the Single type means
    ''' callers get a floating-point value, not a decimal.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property TuitionSubsidy_SubsidyValue As Single
        Get
            ' In design mode a fixed 1.0F is returned without touching TuitionSubsidy_SubsidyLK,
            ' so a designer surface shows a non-zero sample and the View-mode zero check below
            ' does not hide it.
            If Bootstrapper.IsDesignMode Then Return 1.0F
            ' ?. yields Nothing when TuitionSubsidy_SubsidyLK is Nothing, and If(..., 0) turns
            ' that into 0, so a missing lookup and a stored zero look the same to every caller,
            ' including the visibility getter.
            Return If(TuitionSubsidy_SubsidyLK?.SubsidyValue, 0)
        End Get
    End Property

    ''' <summary>
    ''' Display text for the tuition subsidy value, with the user hook taking precedence over
    ''' default formatting.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_SubsidyValue_Formatted As String
        Get
            ' result starts as an empty string, and that is what is returned if the hook reports
            ' True without supplying text.
            Dim result = ""
            If UserGetFormattedValue("TuitionSubsidy_SubsidyValue", result) Then Return result
            ' Only reached when the hook returns False. "{0}" formats with the current culture, so
            ' 12.5 shows as "12.5" or "12,5" depending on the culture's decimal separator.
            Return String.Format("{0}", TuitionSubsidy_SubsidyValue)
        End Get
    End Property

    Public ReadOnly Property TuitionSubsidy_SubsidyValue_Label As String
        Get
            Dim result = ""
            ' The language key "SubsidyValue" is also used by HireSubsidy_SubsidyValue_Label, so
            ' without a hook override both groups show the same text; only the prefixed hook key
            ' tells them apart.
            If UserGetLabelDsc("TuitionSubsidy_SubsidyValue", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the tuition subsidy value, the one tuition field here whose default depends on
    ''' the value itself.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, ViewMode decides: View mode may hide the field, and
                    ' every other mode shows it whatever the value.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' This is an exact Single comparison with 0, so 0.0001 stays visible
                            ' while 0 hides. Because a missing lookup also yields 0, a View screen
                            ' with no subsidy record hides this field.
                            If TuitionSubsidy_SubsidyValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute links this flag to the SubsidyCoversOutOfSchoolActivity column of
    ''' tblSubsidy.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property TuitionSubsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            ' Design mode shows False, the same value a missing lookup produces at run time.
            If Bootstrapper.IsDesignMode Then Return False
            ' A Nothing lookup becomes False through If(..., False), so "no record" and "record
            ' with the flag off" cannot be told apart here.
            Return If(TuitionSubsidy_SubsidyLK?.SubsidyCoversOutOfSchoolActivity, False)
        End Get
    End Property

    Public ReadOnly Property TuitionSubsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionSubsidy_SubsidyCoversOutOfSchoolActivity", result) Then Return result
            ' Without a hook override, the label falls back to the language key
            ' SubsidyCoversOutOfSchoolActivity with the spaced English text as default.
            Return XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the out-of-school-activity flag under the hook and ViewMode rules.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy_SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select Case has only Case Else, so under Notspecified this flag is
                    ' shown in every ViewMode. Unlike SubsidyValue, it is never hidden for a False
                    ' value.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute links this flag to the SubsidyCoversTuition column of tblSubsidy.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property TuitionSubsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing TuitionSubsidy_SubsidyLK reads as False, the same as a stored False.
            Return If(TuitionSubsidy_SubsidyLK?.SubsidyCoversTuition, False)
        End Get
    End Property

    Public ReadOnly Property TuitionSubsidy_SubsidyCoversTuition_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionSubsidy_SubsidyCoversTuition", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified this flag is always shown, because its ViewMode switch has only Case
    ''' Else.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy_SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute links this flag to the SubsidyCoversHire column of tblSubsidy.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property TuitionSubsidy_SubsidyCoversHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Nothing lookup yields False through If(..., False).
            Return If(TuitionSubsidy_SubsidyLK?.SubsidyCoversHire, False)
        End Get
    End Property

    Public ReadOnly Property TuitionSubsidy_SubsidyCoversHire_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionSubsidy_SubsidyCoversHire", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
        End Get
    End Property

    ''' <summary>
    ''' As with the other Boolean fields, Hide and Show win, and Notspecified shows the flag in
    ''' every ViewMode.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy_SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Byte, so the value is limited to the range 0 to 255.
    ''' </summary>
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property TuitionSubsidy_FromSchoolYear As Byte
        Get
            ' Design mode returns 1 rather than 0, so the sample differs from the value a missing
            ' lookup gives.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup gives 0. Nothing here checks this value against
            ' TuitionSubsidy_ToSchoolYear.
            Return If(TuitionSubsidy_SubsidyLK?.FromSchoolYear, 0)
        End Get
    End Property

    Public ReadOnly Property TuitionSubsidy_FromSchoolYear_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionSubsidy_FromSchoolYear", result) Then Return result
            Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified in every ViewMode, even when the value is 0, unlike SubsidyValue,
    ''' which hides at 0 in View mode.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Byte, read from the ToSchoolYear column named in the VSEditor attribute.
    ''' </summary>
    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property TuitionSubsidy_ToSchoolYear As Byte
        Get
            ' Design mode returns 1, which matches the FromSchoolYear sample, so the designer
            ' shows a one-year range.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing TuitionSubsidy_SubsidyLK gives 0 through If(..., 0).
            Return If(TuitionSubsidy_SubsidyLK?.ToSchoolYear, 0)
        End Get
    End Property

    Public ReadOnly Property TuitionSubsidy_ToSchoolYear_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionSubsidy_ToSchoolYear", result) Then Return result
            Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
        End Get
    End Property

    ''' <summary>
    ''' Its ViewMode switch holds only Case Else, so Notspecified always shows this field.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute links this flag to the LimitToOne column of tblSubsidy.
    ''' </summary>
    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property TuitionSubsidy_LimitToOne As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Nothing lookup yields False.
            Return If(TuitionSubsidy_SubsidyLK?.LimitToOne, False)
        End Get
    End Property

    Public ReadOnly Property TuitionSubsidy_LimitToOne_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionSubsidy_LimitToOne", result) Then Return result
            Return XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the hook decide; Notspecified shows the flag in every mode.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_LimitToOne_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy_LimitToOne")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute links this flag to the OfferApplicants column of tblSubsidy.
    ''' </summary>
    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property TuitionSubsidy_OfferApplicants As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup reads as False, the same as a stored False.
            Return If(TuitionSubsidy_SubsidyLK?.OfferApplicants, False)
        End Get
    End Property

    Public ReadOnly Property TuitionSubsidy_OfferApplicants_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionSubsidy_OfferApplicants", result) Then Return result
            Return XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows this flag in every ViewMode, because the inner switch has only Case Else.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_OfferApplicants_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy_OfferApplicants")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive is exposed only through a label and a visibility getter, and neither reads
    ''' TuitionSubsidy_SubsidyLK.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_Archive_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionSubsidy_Archive", result) Then Return result
            ' Both the language key and the fallback text are "Archive".
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' The hook key TuitionSubsidy_Archive decides, and Notspecified shows it in every mode.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "HireSubsidy"
    ''' <summary>
    ''' Getters for the second subsidy record repeat the tuition pattern over HireSubsidy_SubsidyLK
    ''' with HireSubsidy_-prefixed hook keys. MaxLength 50 comes from the VSEditor attribute.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property HireSubsidy_SubsidyDsc As String
        Get
            ' Design mode returns a fixed placeholder text, so a designer surface shows a
            ' non-empty sample.
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            ' There is no coalescing here, so this returns Nothing when HireSubsidy_SubsidyLK is
            ' Nothing, and callers must accept a Nothing string.
            Return HireSubsidy_SubsidyLK?.SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_SubsidyDsc_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireSubsidy_SubsidyDsc", result) Then Return result
            ' The fallback text is "Subsidy", not the column name, under the language key
            ' "SubsidyDsc".
            Return XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the short hire subsidy description, hidden in View mode when there is no text.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' VB's = on strings treats Nothing as equal to "", so in View mode the
                            ' field hides both when the lookup is missing and when the description
                            ' is empty.
                            If HireSubsidy_SubsidyDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The longer description, with MaxLength 500 in the VSEditor attribute.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property HireSubsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyFullDsc Value)"
            ' Returns Nothing when HireSubsidy_SubsidyLK is Nothing, with no fallback to "".
            Return HireSubsidy_SubsidyLK?.SubsidyFullDsc
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_SubsidyFullDsc_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireSubsidy_SubsidyFullDsc", result) Then Return result
            ' The fallback text is "Subsidy Full" under the language key "SubsidyFullDsc".
            Return XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Because Nothing = "" is True in VB, a missing lookup hides this
                            ' field in View mode just as an empty description does.
                            If HireSubsidy_SubsidyFullDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute links this Guid to the SchoolID column of tblSubsidy.
    ''' </summary>
    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property HireSubsidy_SchoolID As Guid
        Get
            ' Design mode returns a Guid parsed from a fixed literal instead of reading the
            ' lookup.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid is a value type, so a missing lookup is turned into Guid.Empty rather than
            ' Nothing.
            Return If(HireSubsidy_SubsidyLK?.SchoolID, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_SchoolID_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireSubsidy_SchoolID", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the school identifier.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Edit, New and the remaining modes all return True, so under Notspecified
                    ' this field shows in every mode, and it is not hidden when the value is
                    ' Guid.Empty.
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True
                        Case ViewModeEnum.New
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1: the subsidy type is stored as a one-character code, which
    ''' HireSubsidy_SubsidyType_Formatted maps to display text.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property HireSubsidy_SubsidyType As String
        Get
            ' Design mode returns "P", so the formatted getter shows "Percentage Subsidy" in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "P"
            ' Returns Nothing when HireSubsidy_SubsidyLK is Nothing.
            Return HireSubsidy_SubsidyLK?.SubsidyType
        End Get
    End Property

    ''' <summary>
    ''' Converts the one-character type code to readable text unless the hook supplies its own.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_SubsidyType_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("HireSubsidy_SubsidyType", result) Then Return result
            ' A Nothing code returns "" here, before the Select Case.
            If HireSubsidy_SubsidyType Is Nothing Then Return ""
            ' Only "P" and "V" are mapped. Any other code, such as "X" or "", falls to Case Else
            ' and gives "". These texts are literal English and do not go through XperiosLanguage,
            ' unlike the labels.
            Select Case HireSubsidy_SubsidyType
                Case "P"
                    Return "Percentage Subsidy"
                Case "V"
                    Return "Value Subsidy"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_SubsidyType_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireSubsidy_SubsidyType", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the type field itself, separate from the per-entry getters that follow.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing or "" hides the field in View mode. An unknown code such as
                            ' "X" is still shown, even though its formatted text is "".
                            If HireSubsidy_SubsidyType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The PercentageSubsidy entry for the hire subsidy type is keyed separately from the tuition
    ''' one, so the hook can hide it in one group and not the other.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the entry without any ViewMode or value check.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the ValueSubsidy entry: only Hide or an unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_SubsidyType_ValueSubsidy")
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
    ''' The hire subsidy amount, a Single read from the SubsidyValue column.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property HireSubsidy_SubsidyValue As Single
        Get
            ' The design sample is 1.0F, so the View-mode zero check would not hide it.
            If Bootstrapper.IsDesignMode Then Return 1.0F
            ' A missing HireSubsidy_SubsidyLK gives 0, which is also the value that hides the
            ' field in View mode.
            Return If(HireSubsidy_SubsidyLK?.SubsidyValue, 0)
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_SubsidyValue_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("HireSubsidy_SubsidyValue", result) Then Return result
            ' Reached only when the hook returns False, and formatted with the current culture, so
            ' 7.25 may show as "7.25" or "7,25".
            Return String.Format("{0}", HireSubsidy_SubsidyValue)
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_SubsidyValue_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireSubsidy_SubsidyValue", result) Then Return result
            ' Shares the language key "SubsidyValue" with the tuition label; only the hook key
            ' HireSubsidy_SubsidyValue lets the two differ.
            Return XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the hire subsidy amount, hidden in View mode when it is zero.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An exact comparison with 0, so in View mode a missing lookup or a
                            ' stored 0 hides the field, while any non-zero value, even a negative
                            ' one, shows it.
                            If HireSubsidy_SubsidyValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute links this flag to the SubsidyCoversOutOfSchoolActivity column of
    ''' tblSubsidy.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property HireSubsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Nothing lookup yields False through If(..., False).
            Return If(HireSubsidy_SubsidyLK?.SubsidyCoversOutOfSchoolActivity, False)
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireSubsidy_SubsidyCoversOutOfSchoolActivity", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows this flag in every ViewMode, including for a False value.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute links this flag to the SubsidyCoversTuition column of tblSubsidy.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property HireSubsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing HireSubsidy_SubsidyLK reads as False.
            Return If(HireSubsidy_SubsidyLK?.SubsidyCoversTuition, False)
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_SubsidyCoversTuition_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireSubsidy_SubsidyCoversTuition", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
        End Get
    End Property

    ''' <summary>
    ''' Its ViewMode switch has only Case Else, so Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute links this flag to the SubsidyCoversHire column of tblSubsidy.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property HireSubsidy_SubsidyCoversHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Nothing lookup yields False, the same as a stored False.
            Return If(HireSubsidy_SubsidyLK?.SubsidyCoversHire, False)
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_SubsidyCoversHire_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireSubsidy_SubsidyCoversHire", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
        End Get
    End Property

    ''' <summary>
    ''' Hook decides first; the Notspecified default is visible in all modes.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Byte limited to 0 to 255, with a design sample of 1 and a runtime fallback of 0.
    ''' </summary>
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property HireSubsidy_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing HireSubsidy_SubsidyLK gives 0 through If(..., 0).
            Return If(HireSubsidy_SubsidyLK?.FromSchoolYear, 0)
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_FromSchoolYear_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireSubsidy_FromSchoolYear", result) Then Return result
            Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified even when the value is 0.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Byte; nothing here relates it to HireSubsidy_FromSchoolYear.
    ''' </summary>
    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property HireSubsidy_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Design mode returns 1, matching the FromSchoolYear sample.
            Return If(HireSubsidy_SubsidyLK?.ToSchoolYear, 0)
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_ToSchoolYear_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireSubsidy_ToSchoolYear", result) Then Return result
            Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
        End Get
    End Property

    ''' <summary>
    ''' Visible in every ViewMode under Notspecified.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute links this flag to the LimitToOne column of tblSubsidy; it follows
    ''' the same read pattern as the other Boolean fields.
    ''' </summary>
    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property HireSubsidy_LimitToOne As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Nothing HireSubsidy_SubsidyLK yields False through If(..., False).
            Return If(HireSubsidy_SubsidyLK?.LimitToOne, False)
        End Get
    End Property

#End Region
#End Region

End Class
