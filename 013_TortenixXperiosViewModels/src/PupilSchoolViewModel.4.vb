' Exposes fields of the pupil record reached through PupilID_PupilLK as read-only view-model
' properties, each with a display label and most with a visibility rule. Every value getter
' returns a placeholder in design mode. Otherwise it reads the matching member of the lookup
' object, or returns False or Nothing when that lookup is Nothing. Label getters try
' UserGetLabelDsc first and fall back to a language string only when it returns False; _Formatted
' getters try UserGetFormattedValue the same way before formatting a date themselves. Visibility
' getters let UserCodeCheckVisibility decide, and only on Notspecified apply a default based on
' ViewMode and, for text and dates, on whether a value is present. No state is stored here: every
' read recomputes from the lookup.
Imports Tortenix.Xperios.Core

Partial Public Class PupilSchoolViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The attribute carries the table and column names; the property has no setter, so this view
    ''' model only reads the flag.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property [PupilID_Contact2IncludeInCorrespondence] As Boolean
        Get
            ' Design mode returns False before PupilID_PupilLK is read, so the lookup property is
            ' not touched at design time.
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup is read once into a local so the Nothing test and the member read use the
            ' same object, even if PupilID_PupilLK returned a different instance on a second read.
            Dim _LK = Me.PupilID_PupilLK
            ' A missing lookup yields False, which a caller cannot tell apart from a stored False.
            If _LK Is Nothing Then
                Return False
            Else
                Return _LK.[Contact2IncludeInCorrespondence]
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label resolution comes first from UserGetLabelDsc with the key
    ''' "PupilID_Contact2IncludeInCorrespondence". Only if that returns False is the language string
    ''' "Contact2IncludeInCorrespondence" looked up, with the spaced English text as its second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            ' value starts as "" so that, if UserGetLabelDsc returns True without filling it, the
            ' label comes back as an empty string rather than Nothing.
            Dim value As String = ""
            ' UserGetLabelDsc gets the key with the PupilID_ prefix, while the language lookup
            ' below uses the bare column name.
            If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", value) = False Then
                value = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' The decision has three levels: an explicit Hide or Show from UserCodeCheckVisibility wins,
    ''' Notspecified falls to the view-mode default, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            ' The same key is used here as for the label override, so one string names the field
            ' for both hooks.
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this boolean field both ViewMode branches return True, so the split
                    ' changes no outcome. This differs from the text and date fields below, where
                    ' NewRecord can hide an empty value.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the flag above: False in design mode, False when the lookup is Nothing,
    ''' otherwise the lookup's MatureStudent member.
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property [PupilID_MatureStudent] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return False
            Else
                Return _LK.[MatureStudent]
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language key "MatureStudent" only when UserGetLabelDsc returns False for
    ''' "PupilID_MatureStudent".
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_MatureStudent", value) = False Then
                value = XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified this field shows in every ViewMode; only an explicit Hide or an unhandled
    ''' enum value hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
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
    ''' MaxLength:=30 is carried on the attribute only; this getter returns whatever length of text
    ''' the lookup holds.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property [PupilID_Pronouns] As String
        Get
            ' Design mode returns non-empty placeholder text, so at design time the field has text
            ' to render and the visibility test below treats it as filled.
            If Bootstrapper.IsDesignMode Then Return "(Pronouns Value)"
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                ' A missing lookup gives Nothing, not "". The VB = operator on strings treats
                ' Nothing as equal to "", and the visibility rule relies on that.
                Return Nothing
            Else
                Return _LK.[Pronouns]
            End If
        End Get
    End Property
    ''' <summary>
    ''' The key "PupilID_Pronouns" goes to UserGetLabelDsc. The language key and its English text
    ''' argument are both "Pronouns".
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_Pronouns", value) = False Then
                value = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Unlike the boolean fields, under Notspecified a new record hides this field while it is
    ''' empty. For example, NewRecord with PupilID_Pronouns as Nothing gives Nothing = "" as True,
    ''' so the field is hidden; the same empty value in any other mode is shown.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
                            ' This reads the full PupilID_Pronouns getter, including the lookup
                            ' read; in design mode it sees the placeholder text, so this test does
                            ' not hide the field.
                            If Me.PupilID_Pronouns = "" Then Return False
                        ' The empty Case Else lets every mode other than NewRecord drop through to
                        ' the Return True after End Select.
                        Case Else
                    End Select
                    ' Reached for NewRecord with a non-empty value and for every other ViewMode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as Pronouns: MaxLength 30 on the attribute, placeholder text in design mode, and
    ''' Nothing without a lookup.
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property [PupilID_GenderSelfIdentify] As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GenderSelfIdentify Value)"
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return Nothing
            Else
                Return _LK.[GenderSelfIdentify]
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim value As String = ""
            ' The label comes from UserGetLabelDsc, or else from the language key
            ' "GenderSelfIdentify" with "Gender Self Identify" as the second argument.
            If UserGetLabelDsc("PupilID_GenderSelfIdentify", value) = False Then
                value = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified the field shows unless the record is new and PupilID_GenderSelfIdentify
    ''' is Nothing or "". An explicit Show still displays an empty value.
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
                            ' Because = treats Nothing as "", both a missing lookup and a blank
                            ' stored value hide the field in NewRecord mode. A single space is not
                            ' equal to "", so that value keeps the field shown.
                            If Me.PupilID_GenderSelfIdentify = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the other self-identify text field, including the 30-character MaxLength carried on
    ''' the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property [PupilID_EthnicitySelfIdentify] As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EthnicitySelfIdentify Value)"
            Dim _LK = Me.PupilID_PupilLK
            ' With no lookup the getter returns Nothing, which the visibility rule below reads as
            ' empty.
            If _LK Is Nothing Then
                Return Nothing
            Else
                Return _LK.[EthnicitySelfIdentify]
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", value) = False Then
                value = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified the outcomes are: NewRecord with Nothing or "" is hidden, NewRecord with
    ''' any other text is shown, and every other ViewMode is shown whatever the value.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
                            ' The emptiness test re-runs the value getter, so it reflects the
                            ' lookup's current state at the moment visibility is asked.
                            If Me.PupilID_EthnicitySelfIdentify = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean column: the lookup's FSM member, or False both when there is no lookup and in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property [PupilID_FSM] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return False
            Else
                Return _LK.[FSM]
            End If
        End Get
    End Property
    ''' <summary>
    ''' The key "PupilID_FSM" is tried first; the language fallback passes "FSM" both as key and as
    ''' English text, used as they stand.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_FSM", value) = False Then
                value = XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified both ViewMode branches return True, so view mode never hides this flag
    ''' and a False value is still shown.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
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
    ''' Follows the boolean pattern: design mode and a missing lookup both produce False.
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property [PupilID_PupilPremium] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return False
            Else
                Return _LK.[PupilPremium]
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label lookup uses "PupilID_PupilPremium", then the language key "PupilPremium" with
    ''' "Pupil Premium" as the second argument.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_PupilPremium", value) = False Then
                value = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Shown whenever UserCodeCheckVisibility answers Show or Notspecified, in any ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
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
    ''' Nullable Date, so a missing lookup can be reported as no value (Nothing) rather than as a
    ''' default Date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property [PupilID_ConsentDate1] As Date?
        Get
            ' Design mode returns a fixed sample date that CDate parses from text under the
            ' current culture's rules, giving the date and its _Formatted text something to show.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                ' Return Nothing in a Date? getter yields an empty nullable, so callers see
                ' HasValue as False.
                Return Nothing
            Else
                Return _LK.[ConsentDate1]
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatting order: UserGetFormattedValue gets the first chance with key
    ''' "PupilID_ConsentDate1". If it returns False and a date exists, the text is built locally;
    ''' otherwise value stays "".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate1", value) = False Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year, joined by hyphens. CurrentUICulture, not CurrentCulture, supplies the
                ' month names. PupilID_ConsentDate1 is read twice here, each time through the
                ' lookup.
                If Me.PupilID_ConsentDate1.HasValue Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate1)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate1", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified a new record hides this date while it has no value. For example,
    ''' NewRecord with no lookup makes PupilID_ConsentDate1 Nothing and HasValue False, so the field
    ''' is hidden.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
                            ' HasValue = False is the date counterpart of the empty-string test
                            ' used for the text fields.
                            If Me.PupilID_ConsentDate1.HasValue = False Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Repeats the ConsentDate1 shape: sample date in design mode, Nothing without a lookup,
    ''' otherwise the lookup's ConsentDate2.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property [PupilID_ConsentDate2] As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return Nothing
            Else
                Return _LK.[ConsentDate2]
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue may supply the text. Only when it returns False is the date formatted
    ''' locally, and an absent date leaves "".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate2", value) = False Then
                If Me.PupilID_ConsentDate2.HasValue Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate2)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate2", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Show displays and Hide hides; under Notspecified the field is hidden only when the record is
    ''' new and ConsentDate2 has no value.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
                            ' If ViewMode is NewRecord and the lookup holds a ConsentDate2,
                            ' HasValue is True, this line does not return, and control reaches
                            ' Return True.
                            If Me.PupilID_ConsentDate2.HasValue = False Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same placeholder, Nothing fallback and single lookup read as the two consent dates before
    ''' it.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property [PupilID_ConsentDate3] As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return Nothing
            Else
                Return _LK.[ConsentDate3]
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same order as the other _Formatted getters: the override first, then dd-MMM-yy in
    ''' CurrentUICulture, then "" when the date is missing.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate3", value) = False Then
                If Me.PupilID_ConsentDate3.HasValue Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate3)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate3", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' For any ViewMode other than NewRecord the inner Select does nothing and Return True follows,
    ''' even when ConsentDate3 is empty.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
                            If Me.PupilID_ConsentDate3.HasValue = False Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable-date pattern again; the lookup is read once into _LK per call.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property [PupilID_ConsentDate4] As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return Nothing
            Else
                Return _LK.[ConsentDate4]
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both the HasValue test and the String.Format argument re-run the ConsentDate4 getter, so
    ''' formatting costs two lookup reads.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate4", value) = False Then
                If Me.PupilID_ConsentDate4.HasValue Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate4)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate4", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified, NewRecord with no date hides the field; every other combination shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
                            If Me.PupilID_ConsentDate4.HasValue = False Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same design-mode sample and Nothing fallback as the other consent dates.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property [PupilID_ConsentDate5] As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return Nothing
            Else
                Return _LK.[ConsentDate5]
            End If
        End Get
    End Property
    ''' <summary>
    ''' If UserGetFormattedValue returns True, whatever value holds after the call is returned
    ''' unchanged, even when ConsentDate5 has no value.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate5", value) = False Then
                If Me.PupilID_ConsentDate5.HasValue Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate5)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate5", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same three-way decision as the other date fields: the explicit setting first, then the
    ''' new-record empty check, with Case Else hiding.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
                            If Me.PupilID_ConsentDate5.HasValue = False Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The last of the six consent dates, read from the lookup's ConsentDate6 member.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property [PupilID_ConsentDate6] As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return Nothing
            Else
                Return _LK.[ConsentDate6]
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim value As String = ""
            ' For example, when UserGetFormattedValue returns False and ConsentDate6 is Nothing,
            ' the If is skipped and the getter returns "".
            If UserGetFormattedValue("PupilID_ConsentDate6", value) = False Then
                If Me.PupilID_ConsentDate6.HasValue Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate6)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate6", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Shown under Notspecified unless a new record lacks ConsentDate6.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
                            If Me.PupilID_ConsentDate6.HasValue = False Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first of six boolean consent flags; False in design mode and when there is no lookup.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property [PupilID_ConsentGiven1] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return False
            Else
                Return _LK.[ConsentGiven1]
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven1", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Unlike ConsentDate1, this flag has no new-record rule: under Notspecified it shows in every
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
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
    ''' Same boolean pattern, reading the lookup's ConsentGiven2 member.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property [PupilID_ConsentGiven2] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return False
            Else
                Return _LK.[ConsentGiven2]
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven2", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Notspecified shows the field in NewRecord and in every other mode alike; Hide or any
    ''' unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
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
    ''' Read through the same single _LK read and Nothing check as the other flags.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property [PupilID_ConsentGiven3] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return False
            Else
                Return _LK.[ConsentGiven3]
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven3", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Visibility here depends only on UserCodeCheckVisibility, because both ViewMode branches
    ''' under Notspecified return True.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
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
    ''' Returns False both for a missing lookup and in design mode, otherwise the lookup's
    ''' ConsentGiven4.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property [PupilID_ConsentGiven4] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return False
            Else
                Return _LK.[ConsentGiven4]
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven4", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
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
    ''' Follows the same boolean pattern as ConsentGiven1 to ConsentGiven4.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property [PupilID_ConsentGiven5] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return False
            Else
                Return _LK.[ConsentGiven5]
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven5", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' As with the other flags, an unset visibility override leaves the field shown in every
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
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
    ''' The last consent flag; reads ConsentGiven6 from the lookup.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property [PupilID_ConsentGiven6] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                Return False
            Else
                Return _LK.[ConsentGiven6]
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven6", value) = False Then
                value = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.TortenixToolMode.NewRecord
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
    ''' Text column with MaxLength:=256 on the attribute, longer than the 30 on the self-identify
    ''' fields; the getter neither trims nor checks length.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public ReadOnly Property [PupilID_DoctorsName] As String
        Get
            ' Placeholder text at design time, so the field renders with visible content.
            If Bootstrapper.IsDesignMode Then Return "(DoctorsName Value)"
            Dim _LK = Me.PupilID_PupilLK
            If _LK Is Nothing Then
                ' Nothing when there is no lookup; callers that show the value should expect
                ' Nothing rather than "".
                Return Nothing
            Else
                Return _LK.[DoctorsName]
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label key is "PupilID_DoctorsName"; if UserGetLabelDsc returns False, the language key
    ''' "DoctorsName" is used with "Doctors Name" as the second argument.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("PupilID_DoctorsName", value) = False Then
                value = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            End If
            Return value
        End Get
    End Property

End Class
