' Exposes fields of the applicant's pupil record on this view model as read-only properties, each
' read through the PupilID_PupilLK lookup that every value getter fetches afresh. Most fields come
' as a set of properties: the value itself, a _Label caption, a _Visible flag and, for dates, a
' _Formatted display string. Labels and formatted values first ask the UserGetLabelDsc and
' UserGetFormattedValue hooks and fall back to built-in text only when the hook answers False.
' Visibility asks UserCodeCheckVisibility and, on its Logic answer, may test ViewMode and the
' field's own value, so a _Visible getter re-reads the value getter each time it runs.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models


Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel
#Region "Pupil =============================================="
    ''' <summary>
    ''' Visibility flag for the archive field. The Logic branch has only a Case Else, so it returns
    ''' True in every view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            ' The visibility hook is keyed by the property name. Collapsed maps to False and
            ' Visible maps to True without checking anything else. Logic defers to the checks
            ' below.
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    ' With no specific ViewMode cases, a Logic answer always shows the field. The
                    ' Select is kept so that mode-specific cases can be added beside Case Else.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three listed hides the field, so a
                ' new enum member defaults to hidden here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute arguments name the tblPupil table and its Contact2IncludeInCorrespondence
    ''' column for this property.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            ' In design mode the lookup is not read, and a fixed False is returned so a designer
            ' can render the check box without pupil data.
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup is read once into a local so that the null test and the field read use
            ' the same instance.
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' With no linked pupil the flag reads as False, so an unlinked applicant looks the
            ' same as a pupil whose flag is clear.
            If pLkValue Is Nothing Then Return False
            Return pLkValue.Contact2IncludeInCorrespondence
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Contact2IncludeInCorrespondence field. A user-supplied label wins over the
    ''' language table.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            ' Starts empty. The True branch below relies on UserGetLabelDsc having written the
            ' override into this variable.
            Dim LabelDsc As String = ""

            ' When the hook returns True its text is used unchanged, even if that text is empty.
            If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", LabelDsc) Then
                Return LabelDsc
            End If
            ' The language lookup is keyed by the bare column name, not by the PupilID_ prefixed
            ' key. The default string is what shows when the language table has no entry.
            Return XperiosLanguage.GetLanguageString(Code:="Contact2IncludeInCorrespondence",
                                                             strDefaultValue:="Contact 2Include In Correspondence")
        End Get
    End Property
    ''' <summary>
    ''' Boolean field: a Logic answer shows it in every view mode, because an unticked box still
    ''' carries information.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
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
    ''' Maps the property to the tblPupil MatureStudent column.
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            ' Design mode returns False without touching the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' A missing pupil lookup reads as not a mature student.
            If pLkValue Is Nothing Then Return False
            Return pLkValue.MatureStudent
        End Get
    End Property

    ''' <summary>
    ''' The MatureStudent caption follows the same override-then-language-table order as the other
    ''' labels.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim LabelDsc As String = ""

            ' The override key carries the PupilID_ prefix, so a label customised for this view
            ' model is kept apart from the bare MatureStudent code.
            If UserGetLabelDsc("PupilID_MatureStudent", LabelDsc) Then
                Return LabelDsc
            End If
            ' Default caption used when the language table has no MatureStudent entry.
            Return XperiosLanguage.GetLanguageString(Code:="MatureStudent",
                                                             strDefaultValue:="Mature Student")
        End Get
    End Property
    ''' <summary>
    ''' Boolean visibility: Collapsed hides the field, Visible and Logic show it, and anything else
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    ' No view-mode rule applies to this flag, so Logic always yields True.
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
    ''' Text field mapped to tblPupil.Pronouns. The attribute carries a MaxLength of 30, which an
    ''' editor can use to limit input.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            ' The design-mode placeholder is non-empty, so the _Visible rule below shows the field
            ' in a designer even in View mode.
            If Bootstrapper.IsDesignMode Then Return "(Pronouns Value)"
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' With no pupil lookup this returns Nothing rather than an empty string. Callers
            ' comparing with "" still treat it as empty, because of how VB's string equality
            ' works.
            If pLkValue Is Nothing Then Return Nothing
            Return pLkValue.Pronouns
        End Get
    End Property

    ''' <summary>
    ''' Pronouns caption. Here the language code and the default text are the same word.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim LabelDsc As String = ""

            ' A True result from the label hook short-circuits the language table entirely.
            If UserGetLabelDsc("PupilID_Pronouns", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString(Code:="Pronouns",
                                                             strDefaultValue:="Pronouns")
        End Get
    End Property
    ''' <summary>
    ''' Text visibility adds a rule that the Boolean fields lack: in View mode an empty value hides
    ''' the field.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    Select Case ViewMode
                        ' Only the read-only View mode hides empty text. Every other mode keeps
                        ' the field so the user can enter a value.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' VB's = operator treats Nothing and "" as equal, so both a missing
                            ' lookup and a blank value hide the field. For example, with ViewMode
                            ' View and Pronouns Nothing, the result is False.
                            If (PupilID_Pronouns = "") Then
                                Return False
                            Else
                                Return True
                            End If

                        ' Any mode other than View shows the field whatever its content, including
                        ' when the value is Nothing.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Maps to tblPupil.GenderSelfIdentify, with the same 30-character MaxLength argument as
    ''' Pronouns.
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            ' The placeholder text keeps the field visible in design mode under the View-mode
            ' empty check.
            If Bootstrapper.IsDesignMode Then Return "(GenderSelfIdentify Value)"
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' A missing lookup yields Nothing, which the visibility check below treats as empty.
            If pLkValue Is Nothing Then Return Nothing
            Return pLkValue.GenderSelfIdentify
        End Get
    End Property

    ''' <summary>
    ''' Caption for GenderSelfIdentify: the user override first, then the language table with a
    ''' spaced default.
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_GenderSelfIdentify", LabelDsc) Then
                Return LabelDsc
            End If
            ' The default text is used only when both the hook and the language table have
            ' nothing.
            Return XperiosLanguage.GetLanguageString(Code:="GenderSelfIdentify",
                                                             strDefaultValue:="Gender Self Identify")
        End Get
    End Property
    ''' <summary>
    ''' Same text-field rule as Pronouns: it is hidden in View mode when blank and shown otherwise.
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Each call re-reads PupilID_GenderSelfIdentify, and so the lookup,
                            ' rather than caching the value.
                            If (PupilID_GenderSelfIdentify = "") Then
                                Return False
                            Else
                                Return True
                            End If

                        ' In edit-type modes the field is shown even when blank, so a value can be
                        ' entered.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Maps to tblPupil.EthnicitySelfIdentify with a MaxLength argument of 30.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            ' The design-mode placeholder makes the field non-empty in a designer.
            If Bootstrapper.IsDesignMode Then Return "(EthnicitySelfIdentify Value)"
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' A missing lookup returns Nothing, matching the other text fields in this region.
            If pLkValue Is Nothing Then Return Nothing
            Return pLkValue.EthnicitySelfIdentify
        End Get
    End Property

    ''' <summary>
    ''' EthnicitySelfIdentify caption, resolved through the same two-step lookup as the other
    ''' labels.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", LabelDsc) Then
                Return LabelDsc
            End If
            ' Fallback caption keyed by the bare column code.
            Return XperiosLanguage.GetLanguageString(Code:="EthnicitySelfIdentify",
                                                             strDefaultValue:="Ethnicity Self Identify")
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode when the value is Nothing or "". Otherwise it follows the hook's
    ''' Collapsed or Visible answer, or shows.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A value made only of spaces is not equal to "", so it still counts
                            ' as present and the field shows.
                            If (PupilID_EthnicitySelfIdentify = "") Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Maps the property to the tblPupil FSM column.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            ' Design mode reports False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' An unlinked applicant reads as FSM False.
            If pLkValue Is Nothing Then Return False
            Return pLkValue.FSM
        End Get
    End Property

    ''' <summary>
    ''' The caption defaults to the column code itself when no override or language entry exists.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_FSM", LabelDsc) Then
                Return LabelDsc
            End If
            ' The language key and the default are identical, so a missing entry still yields the
            ' column code.
            Return XperiosLanguage.GetLanguageString(Code:="FSM",
                                                             strDefaultValue:="FSM")
        End Get
    End Property
    ''' <summary>
    ''' Boolean field: it has no empty state, so Logic shows it in every mode.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    ' A Select with only Case Else, leaving room for per-mode rules. As written,
                    ' Logic always returns True.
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
    ''' Maps the property to the tblPupil PupilPremium column.
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            ' A fixed design-time value, so the designer needs no pupil record.
            If Bootstrapper.IsDesignMode Then Return False
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' Without a lookup the flag reads as False.
            If pLkValue Is Nothing Then Return False
            Return pLkValue.PupilPremium
        End Get
    End Property

    ''' <summary>
    ''' PupilPremium caption: the user override first, then the language table.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_PupilPremium", LabelDsc) Then
                Return LabelDsc
            End If
            ' The default text is spaced for display.
            Return XperiosLanguage.GetLanguageString(Code:="PupilPremium",
                                                             strDefaultValue:="Pupil Premium")
        End Get
    End Property
    ''' <summary>
    ''' Always shown on a Logic answer. Only an explicit Collapsed, or an unlisted enum value, hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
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
    ''' Nullable date mapped to tblPupil.ConsentDate1. Nothing means no consent date is recorded.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            ' In design mode the string literal is converted to the Date? return type by VB's
            ' implicit conversion, so a designer has a date to show.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' A missing lookup gives a Date? with no value, which the _Formatted and _Visible
            ' properties both treat as blank.
            If pLkValue Is Nothing Then Return Nothing
            Return pLkValue.ConsentDate1
        End Get
    End Property
    ''' <summary>
    ''' Display text for ConsentDate1. A user formatter takes priority; otherwise it is an empty
    ''' string when unset, or the built-in date pattern.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim FormatResult As String = ""
            ' The formatted-value hook works like the label hook: True means FormatResult already
            ' holds the final text.
            If UserGetFormattedValue("PupilID_ConsentDate1", FormatResult) = True Then Return FormatResult

            ' Returning FormatResult here yields "", because the hook left it unchanged when it
            ' returned False.
            If PupilID_ConsentDate1.HasValue = False Then
                Return FormatResult
            End If

            ' The dd-MMM-yy pattern gives a two-digit day, an abbreviated month name and a
            ' two-digit year. The month name comes from the current UI culture, so the same date
            ' renders differently per user language.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
        End Get
    End Property
    ''' <summary>
    ''' ConsentDate1 caption. The default text separates the number from the words.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate1", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString(Code:="ConsentDate1",
                                                             strDefaultValue:="Consent Date 1")
        End Get
    End Property
    ''' <summary>
    ''' Date visibility mirrors the text fields, but tests HasValue instead of comparing with "".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an unset date hides the field. A missing lookup also
                            ' gives HasValue False, so an unlinked applicant hides all consent
                            ' dates in View mode.
                            If (PupilID_ConsentDate1.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If

                        ' Outside View mode the date is shown even when unset, so it can be
                        ' entered.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Maps the property to tblPupil.ConsentDate2. Nothing stands for no recorded date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            ' The design-time date is produced from a string by implicit conversion, the same as
            ' ConsentDate1.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' With no lookup this returns an empty Date?.
            If pLkValue Is Nothing Then Return Nothing
            Return pLkValue.ConsentDate2
        End Get
    End Property
    ''' <summary>
    ''' Formatted ConsentDate2 follows three steps in order: the user hook, then "" when unset, then
    ''' the culture-aware dd-MMM-yy pattern.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim FormatResult As String = ""
            ' A hook returning True bypasses both the empty check and the built-in pattern.
            If UserGetFormattedValue("PupilID_ConsentDate2", FormatResult) = True Then Return FormatResult

            If PupilID_ConsentDate2.HasValue = False Then
                Return FormatResult
            End If

            ' The date argument is the nullable value itself. It is known to have a value at this
            ' point, because of the check above.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
        End Get
    End Property
    ''' <summary>
    ''' ConsentDate2 caption, overridable per user.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate2", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString(Code:="ConsentDate2",
                                                             strDefaultValue:="Consent Date 2")
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode when unset. The Collapsed and Visible answers from the hook override
    ''' that rule.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' HasValue False covers both an unset column and a missing pupil
                            ' lookup.
                            If (PupilID_ConsentDate2.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Maps the property to tblPupil.ConsentDate3 as a nullable date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?
        Get
            ' Design mode returns the fixed placeholder date, converted from its string literal.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' A missing lookup returns Nothing, which becomes an empty Date?.
            If pLkValue Is Nothing Then Return Nothing
            Return pLkValue.ConsentDate3
        End Get
    End Property
    ''' <summary>
    ''' ConsentDate3 display string: the user formatter, else "", else dd-MMM-yy in the UI culture.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim FormatResult As String = ""
            ' The hook key uses the PupilID_ prefix, so custom formats are set per property of
            ' this view model.
            If UserGetFormattedValue("PupilID_ConsentDate3", FormatResult) = True Then Return FormatResult

            ' An unset date yields an empty string, never a formatted placeholder.
            If PupilID_ConsentDate3.HasValue = False Then
                Return FormatResult
            End If

            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
        End Get
    End Property
    ''' <summary>
    ''' ConsentDate3 caption from the override hook or the language table.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate3", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString(Code:="ConsentDate3",
                                                             strDefaultValue:="Consent Date 3")
        End Get
    End Property
    ''' <summary>
    ''' Shown in every mode except View, where an unset date hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Each evaluation re-reads the value property, so the result tracks
                            ' the current lookup.
                            If (PupilID_ConsentDate3.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Maps the property to tblPupil.ConsentDate4 as a nullable date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?
        Get
            ' Design-time placeholder date, so layouts render without data.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' With no lookup the result has no value.
            If pLkValue Is Nothing Then Return Nothing
            Return pLkValue.ConsentDate4
        End Get
    End Property
    ''' <summary>
    ''' ConsentDate4 as display text. The user hook is consulted first and can return any text.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim FormatResult As String = ""
            ' When this hook answers True, even an unset date can show text chosen by the hook.
            If UserGetFormattedValue("PupilID_ConsentDate4", FormatResult) = True Then Return FormatResult

            If PupilID_ConsentDate4.HasValue = False Then
                Return FormatResult
            End If

            ' Formatting uses CurrentUICulture, not CurrentCulture, so the month abbreviation
            ' follows the interface language.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
        End Get
    End Property
    ''' <summary>
    ''' ConsentDate4 caption with the usual override-then-language order.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate4", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString(Code:="ConsentDate4",
                                                             strDefaultValue:="Consent Date 4")
        End Get
    End Property
    ''' <summary>
    ''' View mode hides an unset date, other modes show it, and the hook's explicit answers take
    ''' priority.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' The field is hidden only when the ViewMode is View and HasValue is
                            ' False. Both conditions are required.
                            If (PupilID_ConsentDate4.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Maps the property to tblPupil.ConsentDate5 as a nullable date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Date?
        Get
            ' Design mode returns the string-converted placeholder date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' A missing pupil gives an empty Date?.
            If pLkValue Is Nothing Then Return Nothing
            Return pLkValue.ConsentDate5
        End Get
    End Property
    ''' <summary>
    ''' ConsentDate5 text: the hook result, "" for an unset date, or the dd-MMM-yy form.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim FormatResult As String = ""
            ' A True result from the hook is returned before the value is even read.
            If UserGetFormattedValue("PupilID_ConsentDate5", FormatResult) = True Then Return FormatResult

            If PupilID_ConsentDate5.HasValue = False Then
                Return FormatResult
            End If

            ' Reached only when a date is present, so the format never sees an empty value.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
        End Get
    End Property
    ''' <summary>
    ''' ConsentDate5 caption: the user label or the language entry.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate5", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString(Code:="ConsentDate5",
                                                             strDefaultValue:="Consent Date 5")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for ConsentDate5 follows the same date rule as the other consent dates.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' An unset date in View mode hides the field. For example, with no
                            ' lookup and ViewMode View, the result is False.
                            If (PupilID_ConsentDate5.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Maps the property to tblPupil.ConsentDate6 as a nullable date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            ' Fixed design-time date from a string literal.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' No lookup means no date.
            If pLkValue Is Nothing Then Return Nothing
            Return pLkValue.ConsentDate6
        End Get
    End Property
    ''' <summary>
    ''' ConsentDate6 display text in the same three-step order as the other dates.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim FormatResult As String = ""
            ' The hook's output is used as-is when it answers True.
            If UserGetFormattedValue("PupilID_ConsentDate6", FormatResult) = True Then Return FormatResult

            If PupilID_ConsentDate6.HasValue = False Then
                Return FormatResult
            End If

            ' The pattern gives a two-digit year, so the century is not shown.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
        End Get
    End Property
    ''' <summary>
    ''' ConsentDate6 caption lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate6", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString(Code:="ConsentDate6",
                                                             strDefaultValue:="Consent Date 6")
        End Get
    End Property
    ''' <summary>
    ''' Same date visibility rule: the field is hidden only in View mode when unset.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' A missing lookup and an unset column look the same here, because
                            ' both give HasValue False.
                            If (PupilID_ConsentDate6.HasValue = False) Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Maps the property to the tblPupil ConsentGiven1 column.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            ' Design mode returns False without a lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' With no linked pupil, consent reads as not given.
            If pLkValue Is Nothing Then Return False
            Return pLkValue.ConsentGiven1
        End Get
    End Property

    ''' <summary>
    ''' ConsentGiven1 caption: the override first, then the language table.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven1", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString(Code:="ConsentGiven1",
                                                             strDefaultValue:="Consent Given 1")
        End Get
    End Property
    ''' <summary>
    ''' Boolean consent flag: it is shown on Logic in every mode, since False is a meaningful value
    ''' rather than an empty one.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    ' The only case is Case Else, so the ViewMode value never changes the result
                    ' here.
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
    ''' Maps the property to the tblPupil ConsentGiven2 column.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            ' Design-time False keeps the designer independent of pupil data.
            If Bootstrapper.IsDesignMode Then Return False
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' A missing lookup reads as consent not given.
            If pLkValue Is Nothing Then Return False
            Return pLkValue.ConsentGiven2
        End Get
    End Property

    ''' <summary>
    ''' ConsentGiven2 caption from the hook or the language table.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven2", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString(Code:="ConsentGiven2",
                                                             strDefaultValue:="Consent Given 2")
        End Get
    End Property
    ''' <summary>
    ''' Shown on Logic in every view mode. Only Collapsed, or an unlisted enum value, hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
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
    ''' Maps the property to the tblPupil ConsentGiven3 column.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            ' Design mode returns False.
            If Bootstrapper.IsDesignMode Then Return False
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' No lookup means the flag reads as False.
            If pLkValue Is Nothing Then Return False
            Return pLkValue.ConsentGiven3
        End Get
    End Property

    ''' <summary>
    ''' ConsentGiven3 caption, with the user override taking priority.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven3", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString(Code:="ConsentGiven3",
                                                             strDefaultValue:="Consent Given 3")
        End Get
    End Property
    ''' <summary>
    ''' Boolean visibility with no empty-value rule.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Logic
                    ' Logic always shows the field, because there are no mode-specific cases.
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
    ''' Maps the property to the tblPupil ConsentGiven4 column.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Dim pLkValue As ViewModels.LKPupilViewModel = PupilID_PupilLK
            ' With no pupil lookup the flag reads as False.
            If pLkValue Is Nothing Then Return False
            Return pLkValue.ConsentGiven4
        End Get
    End Property

    ''' <summary>
    ''' ConsentGiven4 caption: the user label if the hook supplies one.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven4", LabelDsc) Then
                Return LabelDsc
            End If
            ' Otherwise the language entry for ConsentGiven4 is used, with its spaced default
            ' text.
            Return XperiosLanguage.GetLanguageString(Code:="ConsentGiven4",
                                                             strDefaultValue:="Consent Given 4")
        End Get
    End Property

#End Region

End Class
