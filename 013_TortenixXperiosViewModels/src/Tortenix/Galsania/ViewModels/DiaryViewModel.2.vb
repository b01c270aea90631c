' Exposes one teacher's details, read from the TeacherID_TeacherLK lookup object, as display-ready
' properties of the diary view model. Each field has a value getter, a _Label getter and usually a
' _Visible getter, and the two dates also have a _Formatted getter; each _Visible getter reads its
' own value getter to test emptiness. Labels and visibility first ask user hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue) and fall back to built-in rules only when a hook
' declines. Nothing is cached or stored, so every read recomputes from TeacherID_TeacherLK,
' ViewMode and IsDesignMode as they stand at that moment.
Imports Tortenix.Xperios.ViewModels
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Galsania.Core

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class DiaryViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Fields"
    ''' <summary>
    ''' Each teacher field follows one pattern: a read-only value taken from TeacherID_TeacherLK, a
    ''' _Label, a _Visible and, for dates, a _Formatted string. The getters never write back or
    ''' truncate, and MaxLength is only declared on the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            ' In design mode a fixed placeholder is returned before the lookup is read, so a
            ' designer surface needs no loaded teacher.
            If IsDesignMode Then Return "(NINumber Value)"
            ' ?. yields Nothing instead of throwing when no teacher is loaded. The visibility rule
            ' then treats the field as empty.
            Return TeacherID_TeacherLK?.NINumber
        End Get
    End Property
    ''' <summary>
    ''' Built as a two-step resolution: tmpDsc goes to UserGetLabelDsc, and a True result returns
    ''' tmpDsc as it stands after that call.
    ''' </summary>
    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            ' Starting from the empty string means a hook that returns True without supplying text
            ' leaves the label blank rather than Nothing.
            Dim tmpDsc As String = ""
            ' A user-defined label wins when UserGetLabelDsc returns True. Otherwise the text
            ' comes from GalsaniaLanguage under key "NINumber". The user key keeps the TeacherID_
            ' prefix, while the language key drops it.
            If UserGetLabelDsc("TeacherID_NINumber", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("NINumber", "NINumber")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Evaluation order matters: the user hook is asked first, and the value getter is read only on
    ''' the Notspecified plus SingleEdit path, so the lookup object is touched only there.
    ''' </summary>
    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get
            ' A user-level Hide or Show decides outright, in every view mode. Only Notspecified
            ' falls through to the default rule, where SingleEdit hides an empty value and every
            ' other mode shows the field even when it is empty.
            Select Case UserCodeCheckVisibility("TeacherID_NINumber")
                ' Hide wins even in SingleEdit with a filled NI number, so a user rule can remove
                ' a populated field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                ' Show keeps the field visible even when the value is Nothing, for example when no
                ' teacher is loaded.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Only this branch consults ViewMode, so a change of view mode has no effect on
                ' fields that a hook already forces.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Me.ViewMode is read on every call, so a binding has to re-query this
                    ' property after the mode changes to see the new result.
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' VB string equality treats Nothing as equal to "", so this hides the
                            ' field when the NI number is blank and also when TeacherID_TeacherLK
                            ' is Nothing and the ?. chain yields Nothing. Every String field below
                            ' relies on the same rule.
                            If TeacherID_NINumber = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        ' Every mode other than SingleEdit shows the field with no emptiness test,
                        ' so blank values still get a label there.
                        Case Else
                            Return True

                    End Select

            End Select

            ' Reached only when UserCodeCheckVisibility returns something other than Hide, Show or
            ' Notspecified, and such a field is hidden.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' No MaxLength is given here because the value is a Guid rather than text.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As Guid?
        Get
            ' The design value is a non-null Guid?, so in design mode the SingleEdit rule below
            ' counts JobRole as filled and shows it.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no teacher loaded the ?. chain gives a Guid? with no value, which the
            ' visibility rule treats as empty.
            Return TeacherID_TeacherLK?.JobRole
        End Get
    End Property
    ''' <summary>
    ''' Same resolution as the NI number label; only the user key and the language key differ.
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim tmpDsc As String = ""
            ' The user key keeps the TeacherID_ prefix while the language key is the bare
            ' "JobRole", and the second argument carries the spaced form "Job Role".
            If UserGetLabelDsc("TeacherID_JobRole", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("JobRole", "Job Role")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Same three-way decision as the NI number, with the emptiness test done on the nullable Guid.
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get
            ' The hook is keyed by the full prefixed name, so a user rule for "JobRole" alone
            ' would not reach this field.
            Select Case UserCodeCheckVisibility("TeacherID_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' JobRole is a nullable Guid, so emptiness means no value. The Nothing
                            ' = "" string rule does not apply, and a missing lookup also ends up
                            ' here as no value.
                            If TeacherID_JobRole.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Reached only when the hook returns a value outside Hide, Show and Notspecified;
            ' JobRole is then hidden.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' A nullable Date, so no MaxLength; its display text comes from the _Formatted getter below,
    ''' not from this raw value.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property TeacherID_LastObservation1 As Date?
        Get
            ' The string literal becomes a Date through VB's implicit conversion, so this line
            ' compiles only with Option Strict Off and is parsed at run time. The design value is
            ' non-null, so the visibility rule counts the field as filled.
            If IsDesignMode Then Return "01-Jan-2000"
            ' Returns Nothing when no teacher is loaded, so both _Formatted and _Visible see an
            ' empty date.
            Return TeacherID_TeacherLK?.LastObservation1
        End Get
    End Property
    ''' <summary>
    ''' Display text for the date. A hook can replace it completely, including for a null date.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Formatted As String
        Get
            ' Starts empty so that a null date with no hook override shows as the empty string,
            ' not as Nothing.
            Dim outStr As String = ""
            ' When UserGetFormattedValue returns True its outStr stands and the built-in date
            ' format is skipped. Only a False result falls back to dd-MMM-yy.
            If UserGetFormattedValue("TeacherID_LastObservation1", outStr) = False Then
                ' Formatted with CurrentUICulture, not CurrentCulture, so the month abbreviation
                ' follows the UI language. For 5 March 2024 under an English UI culture this gives
                ' "05-Mar-24". The two-digit year drops the century, so 1924 and 2024 print alike.
                ' A null date leaves outStr as the empty string.
                If TeacherID_LastObservation1.HasValue Then outStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation1)
            End If
            ' When UserGetFormattedValue returned True, this is the hook's text exactly, with no
            ' dd-MMM-yy applied.
            Return outStr
        End Get
    End Property
    ''' <summary>
    ''' Same label resolution as the other fields, keyed "TeacherID_LastObservation1" for the user
    ''' hook and "LastObservation1" for language text.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Label As String
        Get
            Dim tmpDsc As String = ""
            ' The fallback text "Last Observation 1" adds spaces, including one before the digit.
            If UserGetLabelDsc("TeacherID_LastObservation1", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Decides visibility from the nullable date, not from the _Formatted string, so a hook that
    ''' formats a null date as text does not make the field visible in SingleEdit.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Visible As Boolean
        Get
            ' The user hook is again asked first; a Hide here hides the date even when it holds a
            ' value.
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' Like the expiry date, emptiness here is HasValue only, so a missing
                            ' lookup hides the field in SingleEdit.
                            If TeacherID_LastObservation1.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the date, as with every field in this region.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' MaxLength 255 is declared on the attribute only; this getter returns whatever length the
    ''' lookup holds.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_SafeguardingNotes As String
        Get
            ' The placeholder is non-empty, so in design mode the SingleEdit rule shows the notes.
            If IsDesignMode Then Return "(SafeguardingNotes Value)"
            ' Read fresh from the lookup on every access, so the value changes as soon as
            ' TeacherID_TeacherLK changes.
            Return TeacherID_TeacherLK?.SafeguardingNotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingNotes_Label As String
        Get
            Dim tmpDsc As String = ""
            ' The language key is "SafeguardingNotes" and the fallback is the spaced "Safeguarding
            ' Notes".
            If UserGetLabelDsc("TeacherID_SafeguardingNotes", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Standard three-way visibility; only user hooks and SingleEdit emptiness can hide the notes.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingNotes_Visible As Boolean
        Get
            ' Keyed "TeacherID_SafeguardingNotes", matching the label hook key.
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' The notes are hidden in SingleEdit both when blank and when no
                            ' teacher is loaded, through the same Nothing = "" comparison.
                            If TeacherID_SafeguardingNotes = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Fallthrough for unrecognised hook results hides the notes.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' The largest declared length in this region, 1000, is again attribute metadata only and is
    ''' not enforced here.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_ObservationNotes As String
        Get
            ' A non-empty placeholder, so the design surface shows the field in every view mode.
            If IsDesignMode Then Return "(ObservationNotes Value)"
            ' Nothing when no teacher is loaded; the SingleEdit test below treats that as blank.
            Return TeacherID_TeacherLK?.ObservationNotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Label As String
        Get
            Dim tmpDsc As String = ""
            ' The language key drops the TeacherID_ prefix, and the fallback text is "Observation
            ' Notes".
            If UserGetLabelDsc("TeacherID_ObservationNotes", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Same decision path as the other text fields: hook first, then ViewMode, then the string
    ''' emptiness test.
    ''' </summary>
    Public ReadOnly Property TeacherID_ObservationNotes_Visible As Boolean
        Get
            ' The hook key includes the prefix, unlike the language key used for the label.
            Select Case UserCodeCheckVisibility("TeacherID_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' A value of only spaces is not equal to "", so such notes still count
                            ' as filled and stay visible in SingleEdit.
                            If TeacherID_ObservationNotes = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the observation notes.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' Another nullable Date without MaxLength, shown to users through
    ''' TeacherID_PLIExpires_Formatted.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property TeacherID_PLIExpires As Date?
        Get
            ' Uses the same run-time string-to-Date conversion as LastObservation1. If the text
            ' parses as 1 January 2000, the _Formatted getter shows "01-Jan-00" under an English
            ' UI culture.
            If IsDesignMode Then Return "01-Jan-2000"
            ' Nothing when no teacher is loaded, which gives an empty formatted string and hides
            ' the field in SingleEdit.
            Return TeacherID_TeacherLK?.PLIExpires
        End Get
    End Property
    ''' <summary>
    ''' The hook receives "TeacherID_PLIExpires" and can override the text even when the date is
    ''' null.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Formatted As String
        Get
            ' Empty by default, so a null expiry with no hook result renders as "".
            Dim outStr As String = ""
            ' The Date? is passed to String.Format directly. Boxing a nullable that has a value
            ' yields the Date itself, so the dd-MMM-yy format applies to it.
            If UserGetFormattedValue("TeacherID_PLIExpires", outStr) = False Then
                ' Same rule as LastObservation1. Under an English UI culture, 31 August 2025 shows
                ' as "31-Aug-25", and a null expiry stays an empty string.
                If TeacherID_PLIExpires.HasValue Then outStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_PLIExpires)
            End If
            ' Either the hook's text, the dd-MMM-yy text, or the empty string for a null date.
            Return outStr
        End Get
    End Property
    ''' <summary>
    ''' Label lookup follows the shared pattern.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Label As String
        Get
            Dim tmpDsc As String = ""
            ' Here the fallback text equals the key, "PLIExpires", with no spacing added as in
            ' most other labels.
            If UserGetLabelDsc("TeacherID_PLIExpires", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' The hook decides first; only Notspecified reaches the HasValue test on the expiry date.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Visible As Boolean
        Get
            ' The hook key matches the one passed to UserGetFormattedValue and UserGetLabelDsc for
            ' this field.
            Select Case UserCodeCheckVisibility("TeacherID_PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' A date counts as empty only when it has no value. Any real date,
                            ' however old, keeps the field visible in SingleEdit.
                            If TeacherID_PLIExpires.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the expiry date.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' Attribute metadata only; the getter below neither trims nor limits the notes.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_PLINotes As String
        Get
            ' A non-empty placeholder, so the design surface lists the field.
            If IsDesignMode Then Return "(PLINotes Value)"
            ' Nothing without a loaded teacher, which counts as blank in SingleEdit.
            Return TeacherID_TeacherLK?.PLINotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLINotes_Label As String
        Get
            Dim tmpDsc As String = ""
            ' Like PLIExpires, the fallback text equals the key "PLINotes" unchanged.
            If UserGetLabelDsc("TeacherID_PLINotes", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("PLINotes", "PLINotes")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Standard three-way visibility for a text field.
    ''' </summary>
    Public ReadOnly Property TeacherID_PLINotes_Visible As Boolean
        Get
            ' Uses the prefixed key, consistent with this field's label hook.
            Select Case UserCodeCheckVisibility("TeacherID_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' Relies on the Nothing = "" equality, so an unloaded teacher and
                            ' blank notes both hide the field.
                            If TeacherID_PLINotes = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the PLI notes.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' Declared length 100. The value is read from the teacher lookup like every other field here.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactName As String
        Get
            ' The design-mode placeholder makes the field visible in SingleEdit.
            If IsDesignMode Then Return "(EmergencyContactName Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.EmergencyContactName
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactName_Label As String
        Get
            Dim tmpDsc As String = ""
            ' The fallback text is "Emergency Contact Name" under the language key
            ' "EmergencyContactName".
            If UserGetLabelDsc("TeacherID_EmergencyContactName", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Same decision sequence as the other text fields.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' The test is exact equality with "", so a name of one space stays
                            ' visible in SingleEdit.
                            If TeacherID_EmergencyContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the contact name.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' The number is held as a String, so leading zeros and symbols such as "+" stay intact, and
    ''' emptiness is a string test.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo As String
        Get
            ' A non-empty placeholder, so design mode shows the field.
            If IsDesignMode Then Return "(EmergencyContactTelNo Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.EmergencyContactTelNo
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label As String
        Get
            Dim tmpDsc As String = ""
            ' The fallback text spells out "Tel No" with spaces; the language key stays
            ' "EmergencyContactTelNo".
            If UserGetLabelDsc("TeacherID_EmergencyContactTelNo", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then ViewMode, then the string emptiness test.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' Blank and unloaded numbers both hide the field in SingleEdit through
                            ' the Nothing = "" rule.
                            If TeacherID_EmergencyContactTelNo = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the telephone number.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' Separate from TeacherID_Email and TeacherID_WorkEmail below. Each email field has its own
    ''' hook keys and label.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactEmail As String
        Get
            ' A non-empty placeholder for the designer.
            If IsDesignMode Then Return "(EmergencyContactEmail Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.EmergencyContactEmail
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Label As String
        Get
            Dim tmpDsc As String = ""
            ' Language key "EmergencyContactEmail", with fallback text "Emergency Contact Email".
            If UserGetLabelDsc("TeacherID_EmergencyContactEmail", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Same three-way visibility as the other text fields.
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' An unloaded teacher hides this field in SingleEdit, just as a blank
                            ' address does.
                            If TeacherID_EmergencyContactEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the emergency email.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' Archive gets a label and visibility in this region but no value getter, so the label is
    ''' resolved on its own under the user key "TeacherID_Archive".
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            Dim tmpDsc As String = ""
            ' The fallback text equals the language key, "Archive".
            If UserGetLabelDsc("TeacherID_Archive", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("Archive", "Archive")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other fields, no value getter is called here, so this property never touches
    ''' TeacherID_TeacherLK.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            ' The hook remains the only way to hide Archive in practice, since every ViewMode path
            ' returns True.
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' Archive has no value of its own to test here, so both branches show
                            ' it. Only a user-level Hide removes it. This differs from the other
                            ' fields, which SingleEdit hides when empty.
                            Return True

                        ' Non-SingleEdit modes also show Archive, so under Notspecified both
                        ' ViewMode paths agree.
                        Case Else
                            Return True

                    End Select

            End Select

            ' Reached only for a hook result outside the three known values, and Archive is then
            ' hidden.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' The attribute names tblContact, but the value is read from TeacherID_TeacherLK, the same
    ''' object that serves the tblTeacher fields above.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            ' A non-empty placeholder, so design mode shows the title field.
            If IsDesignMode Then Return "(Title Value)"
            ' Nothing when no teacher is loaded, which the SingleEdit test treats as blank.
            Return TeacherID_TeacherLK?.Title
        End Get
    End Property
    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            Dim tmpDsc As String = ""
            ' Label and fallback text are both "Title".
            If UserGetLabelDsc("TeacherID_Title", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("Title", "Title")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Same visibility sequence, keyed "TeacherID_Title".
    ''' </summary>
    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' A title of only spaces is not equal to "", so it stays visible.
                            If TeacherID_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the title.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' First of the name fields declared against tblContact, still read from the teacher lookup;
    ''' its declared length is 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            ' A placeholder that makes the field visible on a design surface.
            If IsDesignMode Then Return "(FirstName Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim tmpDsc As String = ""
            ' The fallback text is "First Name" under the language key "FirstName".
            If UserGetLabelDsc("TeacherID_FirstName", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("FirstName", "First Name")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then ViewMode, then the blank test on the first name.
    ''' </summary>
    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' Blank or unloaded first names are hidden only in SingleEdit; other
                            ' modes still show the label.
                            If TeacherID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the first name.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' Declared length 30, the same as the first name, and metadata only.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            ' A non-empty design placeholder.
            If IsDesignMode Then Return "(LastName Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.LastName
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim tmpDsc As String = ""
            ' The fallback text is "Last Name".
            If UserGetLabelDsc("TeacherID_LastName", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("LastName", "Last Name")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Standard three-way visibility keyed by "TeacherID_LastName".
    ''' </summary>
    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' Uses the Nothing = "" equality, as the other text fields do.
                            If TeacherID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the last name.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' The plain Email field, distinct from WorkEmail and EmergencyContactEmail, with its own keys
    ''' throughout.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            ' A non-empty design placeholder.
            If IsDesignMode Then Return "(Email Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.Email
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim tmpDsc As String = ""
            ' Label and fallback text are both "Email".
            If UserGetLabelDsc("TeacherID_Email", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("Email", "Email")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the plain email; hook keys are not shared with the other email fields.
    ''' </summary>
    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' Both a blank and an unloaded email hide the field in SingleEdit.
                            If TeacherID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the email.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' Declared length 100, like the other email fields.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            ' A placeholder so the design surface shows the field.
            If IsDesignMode Then Return "(WorkEmail Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim tmpDsc As String = ""
            ' The fallback text is "Work Email".
            If UserGetLabelDsc("TeacherID_WorkEmail", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Same decision sequence, keyed "TeacherID_WorkEmail".
    ''' </summary>
    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' Exact comparison with "", so whitespace-only values count as filled.
                            If TeacherID_WorkEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the work email.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' A mobile number stored as a String of declared length 20, the same length as the emergency
    ''' telephone number.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            ' A non-empty design placeholder.
            If IsDesignMode Then Return "(Mobile1 Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim tmpDsc As String = ""
            ' The fallback text "Mobile 1" puts a space before the digit.
            If UserGetLabelDsc("TeacherID_Mobile1", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the SingleEdit blank test on the mobile number.
    ''' </summary>
    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' Blank and unloaded values both hide the field in SingleEdit.
                            If TeacherID_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the mobile number.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' The address fields share a declared length of 50, kept as metadata only.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            ' A non-empty design placeholder.
            If IsDesignMode Then Return "(AddressLine1 Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim tmpDsc As String = ""
            If UserGetLabelDsc("TeacherID_AddressLine1", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Standard visibility keyed by "TeacherID_AddressLine1".
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            If TeacherID_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get

    End Property
    ''' <summary>
    ''' Same declared length of 50 as the first address line.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            ' A non-empty design placeholder.
            If IsDesignMode Then Return "(AddressLine2 Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim tmpDsc As String = ""
            If UserGetLabelDsc("TeacherID_AddressLine2", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return tmpDsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' An empty second line, which is common, hides only this field in
                            ' SingleEdit.
                            If TeacherID_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get

    End Property
    ''' <summary>
    ''' Declared length 50, read from the teacher lookup.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            ' A non-empty design placeholder.
            If IsDesignMode Then Return "(Town Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.Town
        End Get
    End Property
    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim tmpDsc As String = ""
            ' Label and fallback text are both "Town".
            If UserGetLabelDsc("TeacherID_Town", tmpDsc) = False Then tmpDsc = GalsaniaLanguage.GetLanguageString("Town", "Town")
            Return tmpDsc
        End Get
    End Property
    ''' <summary>
    ''' Same three-way visibility, keyed "TeacherID_Town".
    ''' </summary>
    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ListItemViewMode.SingleEdit
                            ' Blank or unloaded towns hide the field in SingleEdit only.
                            If TeacherID_Town = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True

                    End Select

            End Select

            ' Unrecognised hook results hide the town.
            Return False

        End Get

    End Property
    ''' <summary>
    ''' The County value follows the same pattern as Town, with a declared length of 50 that is
    ''' metadata only.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            ' A non-empty placeholder returned in design mode.
            If IsDesignMode Then Return "(County Value)"
            ' Nothing when no teacher is loaded.
            Return TeacherID_TeacherLK?.County
        End Get
    End Property
#End Region
End Class
End Namespace
