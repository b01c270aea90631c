' Exposes pupil fields from the general-info and education section to a view. Each field comes as
' a value, a caption and a visibility flag. Value getters return a fixed placeholder in design
' mode. Otherwise they fetch the pupil record through PupilID_PupilLK on every read and fall back
' to a default when it is Nothing. Caption getters take an override from UserGetLabelDsc when one
' exists, else a language string. Visibility getters let UserCodeCheckVisibility decide first, and
' only when it answers Notspecified do they consult ViewMode, where mode 0 hides empty values for
' most fields.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilSchoolViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Fields - GENERAL_INFO / EDUCATION"

    ''' <summary>
    ''' Caption for the looked-after-child field. Every _Label property in this region follows the
    ''' same two-step lookup: a per-user override first, then the shared language table.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            ' outText is returned only when UserGetLabelDsc reports True. When it reports False
            ' the language fallback is used instead, so this initial empty string never reaches
            ' the view from that branch.
            Dim outText As String = ""
            ' The override is looked up under the full view-model name "PupilID_LookedAfterChild".
            ' The language fallback below uses the shorter key without the PupilID_ prefix, so the
            ' two lookups use different names.
            If UserGetLabelDsc("PupilID_LookedAfterChild", outText) = False Then
                ' The second argument is the English text given alongside the language key; each
                ' caption in this file pairs its key with a spaced-out form of the same word.
                Return XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If

            Return outText
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two levels. An explicit Hide or Show from UserCodeCheckVisibility
    ''' always wins, and only Notspecified falls through to the ViewMode rules.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' This field has no ViewMode-specific rule: the inner Select has only Case Else,
                ' so every view mode shows it when nothing is configured.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute carries the table name "tblPupil" and the name "Adult"; the same
    ''' attribute shape marks every value property in this file.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            ' In design mode the getter returns before PupilID_PupilLK is called, so a designer
            ' can render the view without loading a pupil record.
            If Bootstrapper.IsDesignMode Then Return False

            ' The pupil record is fetched again on every read; nothing is cached in this class.
            ' Each value, visibility and formatted getter that reads a value therefore triggers
            ' its own lookup.
            Dim pmodel = PupilID_PupilLK()
            ' With no pupil record the result is False, which the view cannot tell apart from a
            ' stored False.
            If pmodel Is Nothing Then
                Return False
            End If

            Return pmodel.Adult
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language pattern as the other captions, keyed "PupilID_Adult" for the
    ''' override and "Adult" for the fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Adult", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the looked-after-child flag, a Boolean has no empty state, so when
                    ' nothing is configured the field is shown in every view mode.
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
    ''' MaxLength 10000 is passed in the attribute; this getter does not trim or check the length
    ''' itself.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            ' The placeholder text is not empty, so in design mode the ViewMode 0 rule in
            ' PupilID_DisabilityNote_Visible treats the note as filled and shows it.
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                ' A missing pupil yields Nothing rather than an empty string. The visibility check
                ' below handles both the same way.
                Return Nothing
            End If

            Return pmodel.DisabilityNote
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_DisabilityNote", outText) = False Then
                Return XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode 0 shows the note only when it has content; every other mode shows
                    ' it regardless.
                    Select Case ViewMode
                        Case 0
                            ' VB string equality treats Nothing as equal to "", so both a missing
                            ' pupil (Nothing) and a stored empty note hide the field. A note of "
                            ' " (one space) is not equal to "" and keeps it visible.
                            If Me.PupilID_DisabilityNote = "" Then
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
    ''' Disability1 to Disability8 share one shape: a nullable Guid read from the pupil record, a
    ''' caption, and a visibility flag that hides an unset value in ViewMode 0.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' Guid.Parse runs on each design-mode read. What matters for the view is that the
            ' result has a value, so in design mode the ViewMode 0 check shows the field.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                ' In a Guid? property, Return Nothing yields a nullable with no value. That is
                ' what the Is Nothing test in PupilID_Disability1_Visible detects.
                Return Nothing
            End If

            Return pmodel.Disability1
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Disability1", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 only an absent value hides the field. Any Guid that is present
                    ' counts as filled.
                    Select Case ViewMode
                        Case 0
                            ' Reads through the public property, so a missing pupil record and a
                            ' missing Disability1 both produce Nothing and both hide the field.
                            If Me.PupilID_Disability1 Is Nothing Then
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
    ''' Same pattern as Disability1, reading the pupil record's Disability2 member.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.Disability2
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Disability2", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            ' The override key "PupilID_Disability2" is independent of the other disability slots,
            ' so each slot can be hidden or shown on its own.
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            If Me.PupilID_Disability2 Is Nothing Then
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
    ''' Same pattern as Disability1, reading Disability3.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.Disability3
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Disability3", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' An unset third slot hides only this field; the other slots are
                            ' evaluated separately through their own properties.
                            If Me.PupilID_Disability3 Is Nothing Then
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
    ''' Same pattern as Disability1, reading Disability4.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.Disability4
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Disability4", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' In ViewMode 0 this reads PupilID_Disability4 again, which fetches
                            ' the pupil record a second time within one visibility check.
                            If Me.PupilID_Disability4 Is Nothing Then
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
    ''' Same pattern as Disability1, reading Disability5.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.Disability5
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Disability5", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            If Me.PupilID_Disability5 Is Nothing Then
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
    ''' Same pattern as Disability1, reading Disability6.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.Disability6
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Disability6", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            If Me.PupilID_Disability6 Is Nothing Then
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
    ''' Same pattern as Disability1, reading Disability7.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.Disability7
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Disability7", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            If Me.PupilID_Disability7 Is Nothing Then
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
    ''' Same pattern as Disability1, reading Disability8, the last of the disability slots in this
    ''' region.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.Disability8
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Disability8", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' Example in ViewMode 0: if the pupil has Disability8 set, the value
                            ' is present and the field shows. If no pupil record is found, the
                            ' getter returns Nothing and the field hides.
                            If Me.PupilID_Disability8 Is Nothing Then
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
    ''' An Integer value, not nullable, so a missing record cannot be told apart from a stored zero.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            ' The design-mode value 1 is non-zero, so the ViewMode 0 rule shows the field in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                ' Return Nothing in an Integer property yields 0, the type's default. A missing
                ' pupil therefore reads as an offset of 0.
                Return Nothing
            End If

            Return pmodel.SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_SchoolYearOffset", outText) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' Zero stands for "empty" here. With no pupil (0) or a stored offset
                            ' of 0, the field hides in ViewMode 0. A stored -1 or 2 shows it.
                            If Me.PupilID_SchoolYearOffset = 0 Then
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
    ''' MaxLength 1 marks a single-character code. PupilID_BeenInCare_Formatted maps the codes "N",
    ''' "P" and "Y" to display text.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' "N" is a recognised code, so in design mode the formatted property shows "No".
            If Bootstrapper.IsDesignMode Then Return "N"

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.BeenInCare
        End Get
    End Property

    ''' <summary>
    ''' Display text for the been-in-care code. A formatted value from UserGetFormattedValue takes
    ''' precedence over the built-in mapping below.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim outValue As String = ""
            ' When UserGetFormattedValue reports True, its outValue is returned unchanged and the
            ' built-in mapping is skipped entirely.
            If UserGetFormattedValue("PupilID_BeenInCare", outValue) = False Then
                ' A missing pupil or an unset code gives an empty display string instead of going
                ' through the Select.
                If PupilID_BeenInCare Is Nothing Then
                    Return ""
                End If

                ' Example: a stored "P" becomes "Prefer not to say", and "Y" becomes "Yes".
                Select Case PupilID_BeenInCare
                    Case "N"
                        Return "No"
                    Case "P"
                        Return "Prefer not to say"
                    Case "Y"
                        Return "Yes"
                    ' Any other code, including an empty string, displays as empty text.
                    Case Else
                        Return ""
                End Select
            End If

            Return outValue
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_BeenInCare", outText) = False Then
                Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' The check uses the raw code, not the formatted text. An unrecognised
                            ' code such as "X" formats to "" but still counts as filled and keeps
                            ' the field visible. Nothing and "" hide it.
                            If Me.PupilID_BeenInCare = "" Then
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
    ''' Visibility for the "No" option of the been-in-care choice. It has its own override key,
    ''' separate from PupilID_BeenInCare, and does not depend on ViewMode: unless the override says
    ''' Hide, the option shows.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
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
    ''' Visibility for the "Prefer not to say" option. Only the string key is passed to
    ''' UserCodeCheckVisibility, so renaming this property leaves the setting it reads unchanged.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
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
    ''' Visibility for the "Yes" option. The same rule as the other two options applies:
    ''' Notspecified shows it, and any unhandled enum value hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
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
    ''' Free text limited by the attribute to 50 characters. It is returned as stored, with no
    ''' formatting step of its own.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            ' The placeholder is non-empty, so the designer shows the field under the ViewMode 0
            ' rule.
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.TimeInCare
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_TimeInCare", outText) = False Then
                Return XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' Nothing and "" are equal under VB string comparison, so a missing
                            ' pupil and an empty value both hide the field in ViewMode 0.
                            If Me.PupilID_TimeInCare = "" Then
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
    ''' Boolean flag read from the pupil record. Like Adult, it returns False both when the pupil
    ''' record is missing and when the stored value is False.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return False
            End If

            Return pmodel.YoungCarer
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_YoungCarer", outText) = False Then
                Return XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no empty state to test for a Boolean, so every view mode shows the
                    ' flag when no override applies.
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
    ''' Nullable Guid read from the pupil record. It follows the same value, caption and visibility
    ''' pattern as the disability slots.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.Contact1ID
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Contact1ID", outText) = False Then
                ' The default caption shows the raw name "Contact 1 ID" unless a language entry or
                ' a user override replaces it.
                Return XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' In ViewMode 0 the field appears only when a Guid is present; a
                            ' missing pupil record also hides it.
                            If Me.PupilID_Contact1ID Is Nothing Then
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
    ''' Same pattern as Contact1ID, reading Contact2ID from the pupil record.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.Contact2ID
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Contact2ID", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' An absent second contact hides only this field. Contact1ID is
                            ' checked separately through its own property.
                            If Me.PupilID_Contact2ID Is Nothing Then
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
    ''' Nullable Guid. Its visibility is checked on its own, without reference to whether Contact1ID
    ''' is set.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.Contact1RelationshipType
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Contact1RelationshipType", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' In ViewMode 0 a relationship type with no value hides this field
                            ' even when Contact1ID is present, because the two checks are
                            ' independent.
                            If Me.PupilID_Contact1RelationshipType Is Nothing Then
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
    ''' Same pattern as Contact1RelationshipType, reading Contact2RelationshipType.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                Return Nothing
            End If

            Return pmodel.Contact2RelationshipType
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim outText As String = ""
            If UserGetLabelDsc("PupilID_Contact2RelationshipType", outText) = False Then
                Return XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            End If

            Return outText
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' As with the first contact, the relationship type and the contact ID
                            ' are hidden or shown on their own values alone.
                            If Me.PupilID_Contact2RelationshipType Is Nothing Then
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
    ''' Free text with a MaxLength of 250 in the attribute. The getter returns the stored text
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            ' Non-empty placeholder text returned in design mode, before any pupil lookup.
            If Bootstrapper.IsDesignMode Then Return "(EducationEstablishment Value)"

            Dim pmodel = PupilID_PupilLK()
            If pmodel Is Nothing Then
                ' A missing pupil record yields Nothing, matching the other string properties in
                ' this region.
                Return Nothing
            End If

            Return pmodel.EducationEstablishment
        End Get
    End Property


#End Region


End Class
