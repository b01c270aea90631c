' Exposes columns of the pupil record held in PupilID_PupilLK to the study-member view, with each
' column getting a group of read-only properties: the raw value, a display label, a visibility
' flag and, for dates, a formatted string. Every value getter checks IsDesignMode first and
' returns a placeholder, so no record is read on that path; otherwise it reads through a
' null-conditional, so a missing pupil gives Nothing or False. Labels, formatting and visibility
' each ask a user-code hook, keyed by the property name, before falling back to built-in
' behaviour. Visibility is decided by the hook's answer first, then by ViewMode, and last by
' whether the value is empty.
Imports System.Threading
Imports Tortenix.Xperios.Core

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel


#Region "Pupil Properties"

#Region "Pronouns"

    ''' <summary>
    ''' Text column Pronouns from tblPupil; the attribute records the table, the column and a
    ''' MaxLength of 30. The getter itself neither trims nor enforces that length and returns the
    ''' text exactly as stored.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            ' In design mode a fixed placeholder naming the field is returned, so layouts show
            ' text without a loaded pupil; the record is never read on this path.
            If IsDesignMode Then Return "(Pronouns Value)"
            ' The ?. operator yields Nothing when no pupil is linked, so callers must accept
            ' Nothing as well as empty text.
            Return PupilID_PupilLK?.Pronouns
        End Get
    End Property

    ''' <summary>
    ''' Label text is resolved in two stages: first a user-code override keyed by the full property
    ''' name, then the language table.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            ' lblDesc starts as an empty string and is returned as the hook call leaves it, so an
            ' override that reports success without writing text gives a blank label.
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_Pronouns", lblDesc) = False Then
                ' The fallback passes the bare column key, without the PupilID_ prefix, together
                ' with a readable form of that key.
                lblDesc = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If

            Return lblDesc
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in layers, and the first layer that decides wins: an explicit Hide or
    ''' Show from user code; then, if user code leaves it Notspecified, the view mode; and in Add or
    ''' Edit, whether the field holds a value.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get

            ' The hook key is the value property's name without the _Visible suffix. This is the
            ' same key the label hook uses.
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no decision from user code, any mode other than Add or Edit always
                    ' shows the field. For example, with Pronouns unset, Edit mode gives False,
                    ' while the same pupil in any other mode gives True.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add, TortenixCoreEnums.DetailViewModes.Edit
                            Dim ctrlValue As String = Me.PupilID_Pronouns
                            ' VB string equality treats Nothing as equal to "", so a missing pupil
                            ' record hides the field here just as an empty stored string does.
                            If ctrlValue = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select
                ' Any CheckVisibilityEnum value other than Hide, Show and Notspecified hides the
                ' field.
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' Pronouns

#Region "GenderSelfIdentify"

    ''' <summary>
    ''' GenderSelfIdentify follows the same 30-character text pattern as Pronouns and reads the
    ''' column of the same name from the linked pupil.
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            ' Because this placeholder is non-empty, the Visible check below returns True in Add
            ' or Edit during design mode, unless user code hides the field.
            If IsDesignMode Then Return "(GenderSelfIdentify Value)"
            ' Returns Nothing when PupilID_PupilLK is Nothing, and the stored text otherwise.
            Return PupilID_PupilLK?.GenderSelfIdentify
        End Get
    End Property

    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim lblDesc As String = ""
            ' The override key is PupilID_GenderSelfIdentify. Only when user code returns False is
            ' the language table consulted, with the key GenderSelfIdentify.
            If UserGetLabelDsc("PupilID_GenderSelfIdentify", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get

            ' A Show from user code wins even when the value is empty. This is the only way an
            ' empty field appears in Add or Edit mode.
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add, TortenixCoreEnums.DetailViewModes.Edit
                            ' The check reads through the value property rather than the record,
                            ' so design-mode placeholders count as non-empty.
                            Dim ctrlValue As String = Me.PupilID_GenderSelfIdentify
                            If ctrlValue = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select
                ' Enum values outside the three handled cases hide the field, the same as an
                ' explicit Hide.
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' GenderSelfIdentify

#Region "EthnicitySelfIdentify"

    ''' <summary>
    ''' EthnicitySelfIdentify is the third 30-character self-identification text column and is
    ''' handled identically to the two above it.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            If IsDesignMode Then Return "(EthnicitySelfIdentify Value)"
            ' Null-conditional read: an unlinked pupil gives Nothing, which the Visible check
            ' treats as empty.
            Return PupilID_PupilLK?.EthnicitySelfIdentify
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim lblDesc As String = ""
            ' A True result from the override hook skips the language lookup entirely. The label
            ' then comes only from what user code supplied.
            If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get

            ' A Hide from user code hides the field whatever the view mode or value.
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add, TortenixCoreEnums.DetailViewModes.Edit
                            Dim ctrlValue As String = Me.PupilID_EthnicitySelfIdentify
                            ' Whitespace is not treated as empty: a stored value of a single space
                            ' is not equal to "", so the field stays visible.
                            If ctrlValue = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' EthnicitySelfIdentify

#Region "FSM"

    ''' <summary>
    ''' FSM is a Boolean column, so the attribute carries no MaxLength.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            ' Design mode returns False rather than a text placeholder, so a design surface shows
            ' the unchecked state.
            If IsDesignMode Then Return False
            ' PupilID_PupilLK?.FSM is a nullable Boolean that is Nothing when no pupil is linked.
            ' If(..., False) collapses that to False, so an absent record and a stored False look
            ' the same to callers.
            Return If(PupilID_PupilLK?.FSM, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim lblDesc As String = ""
            ' Override key PupilID_FSM; the fallback looks up FSM in the language table.
            If UserGetLabelDsc("PupilID_FSM", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so with Notspecified the flag is
                    ' visible in every view mode. Unlike the text fields, a False value never
                    ' hides it, because there is no empty state to test.
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                ' Unhandled enum values still hide the flag.
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' FSM

#Region "PupilPremium"

    ''' <summary>
    ''' PupilPremium is a second Boolean flag, built the same way as FSM.
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            If IsDesignMode Then Return False
            ' Coalescing to False means this getter never returns Nothing, even though the member
            ' it reads through ?. is nullable.
            Return If(PupilID_PupilLK?.PupilPremium, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim lblDesc As String = ""
            ' Override key PupilID_PupilPremium; the fallback key is PupilPremium.
            If UserGetLabelDsc("PupilID_PupilPremium", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get

            ' Only user code can hide this flag: when user code returns Notspecified, it is shown
            ' regardless of ViewMode.
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' PupilPremium

#Region "ConsentDate1"

    ''' <summary>
    ''' ConsentDate1 is the first of six nullable date columns. Each has a raw value, a formatted
    ''' string, a label and a visibility flag.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            ' Design mode returns a fixed placeholder date instead of reading the record.
            If IsDesignMode Then Return "01-Jan-2000"
            ' The result is Nothing when either the pupil link or the stored date is missing.
            Return PupilID_PupilLK?.ConsentDate1
        End Get
    End Property

    ''' <summary>
    ''' Builds the display text for the date. User code may supply the whole string; otherwise the
    ''' text is a two-digit day, the UI culture's abbreviated month name and a two-digit year,
    ''' joined by hyphens.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim frmtVal As String = ""
            ' frmtVal starts empty, so when the hook declines and the date is Nothing, the
            ' property returns an empty string, never Nothing.
            If UserGetFormattedValue("PupilID_ConsentDate1", frmtVal) = False Then
                ' CurrentUICulture, reached through System.Threading, supplies the month
                ' abbreviation. Under an English UI culture, the seventh of March in a year ending
                ' 09 renders as 07-Mar-09. The value getter is read twice here, once for HasValue
                ' and once for the argument.
                If PupilID_ConsentDate1.HasValue Then frmtVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
            End If

            Return frmtVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim lblDesc As String = ""
            ' The label hook key PupilID_ConsentDate1 is shared with the formatting hook, but each
            ' hook is asked separately.
            If UserGetLabelDsc("PupilID_ConsentDate1", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add, TortenixCoreEnums.DetailViewModes.Edit
                            ' Visibility tests the raw Date? and not the formatted text, so a
                            ' user-code formatter that returns empty text does not hide the field.
                            Dim ctrlValue As DateTime? = Me.PupilID_ConsentDate1
                            ' Any stored date counts as present, including the smallest DateTime;
                            ' only Nothing hides the field in Add or Edit.
                            If ctrlValue Is Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentDate1

#Region "ConsentDate2"

    ''' <summary>
    ''' ConsentDate2 repeats the ConsentDate1 pattern with its own column and hook keys.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            ' Nothing when the pupil is unlinked or the column holds no date.
            Return PupilID_PupilLK?.ConsentDate2
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim frmtVal As String = ""
            ' The formatting override is keyed PupilID_ConsentDate2 and is separate from the label
            ' hook, so user code can reword the label without changing the date text.
            If UserGetFormattedValue("PupilID_ConsentDate2", frmtVal) = False Then
                ' The HasValue guard keeps the format call away from Nothing, which leaves the
                ' empty string in place.
                If PupilID_ConsentDate2.HasValue Then frmtVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
            End If

            Return frmtVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate2", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add, TortenixCoreEnums.DetailViewModes.Edit
                            ' Visibility of ConsentDate2 depends only on this date; ConsentGiven2
                            ' is checked independently and does not affect it.
                            Dim ctrlValue As DateTime? = Me.PupilID_ConsentDate2
                            If ctrlValue Is Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentDate2

#Region "ConsentDate3"

    ''' <summary>
    ''' ConsentDate3 is the third consent date, with the same value, format, label and visibility
    ''' rules.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate3
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim frmtVal As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate3", frmtVal) = False Then
                ' The dd-MMM-yy pattern is written separately for each date, so changing it here
                ' affects only ConsentDate3.
                If PupilID_ConsentDate3.HasValue Then frmtVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
            End If

            Return frmtVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate3", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add, TortenixCoreEnums.DetailViewModes.Edit
                            ' In Add or Edit, an unset ConsentDate3 hides the field unless user
                            ' code returned Show.
                            Dim ctrlValue As DateTime? = Me.PupilID_ConsentDate3
                            If ctrlValue Is Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentDate3

#Region "ConsentDate4"

    ''' <summary>
    ''' ConsentDate4 follows the ConsentDate1 pattern.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate4
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim frmtVal As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate4", frmtVal) = False Then
                ' Without a user-code format and with no date, the result stays an empty string.
                If PupilID_ConsentDate4.HasValue Then frmtVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
            End If

            Return frmtVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate4", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add, TortenixCoreEnums.DetailViewModes.Edit
                            ' The nullable date is tested for Nothing; an unlinked pupil also
                            ' produces Nothing here and hides the field in Add or Edit.
                            Dim ctrlValue As DateTime? = Me.PupilID_ConsentDate4
                            If ctrlValue Is Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentDate4

#Region "ConsentDate5"

    ''' <summary>
    ''' ConsentDate5 follows the same nullable-date pattern.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate5
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim frmtVal As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate5", frmtVal) = False Then
                ' The format uses the UI culture, not the formatting culture, so month
                ' abbreviations follow the display language.
                If PupilID_ConsentDate5.HasValue Then frmtVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
            End If

            Return frmtVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate5", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add, TortenixCoreEnums.DetailViewModes.Edit
                            ' In modes other than Add and Edit this value is never read, because
                            ' the Case Else branch returns True straight away.
                            Dim ctrlValue As DateTime? = Me.PupilID_ConsentDate5
                            If ctrlValue Is Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentDate5

#Region "ConsentDate6"

    ''' <summary>
    ''' ConsentDate6 is the last of the six consent dates.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            If IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate6
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim frmtVal As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate6", frmtVal) = False Then
                ' Same fallback formatting, applied only when the override hook returns False.
                If PupilID_ConsentDate6.HasValue Then frmtVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
            End If

            Return frmtVal
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate6", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add, TortenixCoreEnums.DetailViewModes.Edit
                            ' Nothing hides the field in Add or Edit; a stored date shows it.
                            Dim ctrlValue As DateTime? = Me.PupilID_ConsentDate6
                            If ctrlValue Is Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentDate6

#Region "ConsentGiven1"

    ''' <summary>
    ''' ConsentGiven1 is the first of six consent flags. Each is a Boolean read like FSM and shown
    ''' whenever user code does not decide.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            If IsDesignMode Then Return False
            ' No linked record reads as False, the same as a consent explicitly stored as False.
            Return If(PupilID_PupilLK?.ConsentGiven1, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven1", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get

            ' The inner Select has only Case Else, so with Notspecified the flag is shown in every
            ' mode, whatever its value.
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentGiven1

#Region "ConsentGiven2"

    ''' <summary>
    ''' ConsentGiven2 has the same shape as ConsentGiven1.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            If IsDesignMode Then Return False
            ' The null-conditional result is coalesced to False, so the property is always a plain
            ' Boolean.
            Return If(PupilID_PupilLK?.ConsentGiven2, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven2", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get

            ' Only an explicit Hide, or an unhandled enum value, hides this flag.
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentGiven2

#Region "ConsentGiven3"

    ''' <summary>
    ''' ConsentGiven3 follows the same Boolean pattern.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If IsDesignMode Then Return False
            ' False both when the stored flag is False and when no pupil is linked.
            Return If(PupilID_PupilLK?.ConsentGiven3, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven3", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentGiven3

#Region "ConsentGiven4"

    ''' <summary>
    ''' ConsentGiven4 follows the same Boolean pattern.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            If IsDesignMode Then Return False
            Return If(PupilID_PupilLK?.ConsentGiven4, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim lblDesc As String = ""
            ' Override key PupilID_ConsentGiven4; the fallback key is ConsentGiven4.
            If UserGetLabelDsc("PupilID_ConsentGiven4", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentGiven4

#Region "ConsentGiven5"

    ''' <summary>
    ''' ConsentGiven5 follows the same Boolean pattern.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            If IsDesignMode Then Return False
            Return If(PupilID_PupilLK?.ConsentGiven5, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven5", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get

            ' Visibility ignores the flag's value; only the user-code answer matters.
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentGiven5

#Region "ConsentGiven6"

    ''' <summary>
    ''' ConsentGiven6 is the last of the consent flags.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            If IsDesignMode Then Return False
            ' Design mode, a missing record and a stored False all give False.
            Return If(PupilID_PupilLK?.ConsentGiven6, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven6", lblDesc) = False Then
                lblDesc = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' ConsentGiven6

#Region "DoctorsName"

    ''' <summary>
    ''' DoctorsName is a longer free-text column: the attribute records a MaxLength of 256, compared
    ''' with 30 for the self-identification fields.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsName As String
        Get
            If IsDesignMode Then Return "(DoctorsName Value)"
            ' Returns the stored name unchanged, or Nothing when no pupil is linked.
            Return PupilID_PupilLK?.DoctorsName
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_DoctorsName", lblDesc) = False Then
                ' The fallback label comes from the language table under the key DoctorsName.
                lblDesc = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_DoctorsName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add, TortenixCoreEnums.DetailViewModes.Edit
                            Dim ctrlValue As String = Me.PupilID_DoctorsName
                            ' The empty rule is the same as for Pronouns: in Add or Edit, Nothing
                            ' or "" hides the field.
                            If ctrlValue = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' DoctorsName

#Region "DoctorsSurgery"

    ''' <summary>
    ''' DoctorsSurgery is the second 256-length text column, handled like DoctorsName.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            If IsDesignMode Then Return "(DoctorsSurgery Value)"
            ' Null-conditional read of DoctorsSurgery from the linked pupil.
            Return PupilID_PupilLK?.DoctorsSurgery
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim lblDesc As String = ""
            If UserGetLabelDsc("PupilID_DoctorsSurgery", lblDesc) = False Then
                ' The language lookup runs only when the PupilID_DoctorsSurgery override declines.
                lblDesc = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            End If

            Return lblDesc
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get

            ' An explicit Show keeps the field visible even when empty; Hide removes it in every
            ' mode.
            Select Case UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add, TortenixCoreEnums.DetailViewModes.Edit
                            Dim ctrlValue As String = Me.PupilID_DoctorsSurgery
                            ' In Add or Edit, an unset surgery hides the field; other modes show
                            ' it regardless.
                            If ctrlValue = "" Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select
                Case Else : Return False

            End Select


        End Get
    End Property

#End Region ' DoctorsSurgery


#End Region ' Pupil Properties


End Class ' StudyMemberViewModel
