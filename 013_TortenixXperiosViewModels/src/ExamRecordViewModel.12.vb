' Exposes fields of the pupil linked to an exam record as read-only view-model properties, each
' read through PupilID_PupilLK and falling back to Nothing or False when no pupil is linked. Most
' fields come as a set: the value itself, a _Label text taken first from a user hook and then from
' the language strings, a _Visible flag decided first by a user visibility hook and then by the
' view mode, and for dates a _Formatted string. In design mode each value getter returns a fixed
' placeholder before touching PupilID_PupilLK, so a designer surface can render without data. The
' _Visible and _Formatted getters read the value properties, so they follow whatever those return,
' placeholders included.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class ExamRecordViewModel

#Region " DataField(s) & Navigation Properties "

    ''' <summary>
    ''' The attribute ties the property to the ZendevioContactID column of tblPupil for the editor;
    ''' the property has no setter, so nothing written in the UI can flow back through it.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ZendevioContactID")> _
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            ' Design mode returns Nothing before PupilID_PupilLK is read, so rendering in a
            ' designer never depends on a loaded pupil.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' When no pupil is linked this returns Nothing.
            Return If((Me.PupilID_PupilLK Is Nothing), Nothing, Me.PupilID_PupilLK.ZendevioContactID)
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            ' The user hook is asked first and wins outright: Hide gives False and Show gives True
            ' whatever the value or view mode; only Notspecified falls through to the view-mode
            ' rule below.
            Select Case Me.UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.GridMode
                            ' In grid mode an empty PupilID_ZendevioContactID hides the cell.
                            ' In every other view mode the field shows whether or not it has a
                            ' value.
                            Return If((Not Me.PupilID_ZendevioContactID.HasValue), False, True)
                        Case Else
                            Return True
                    End Select
                ' Any hook result other than the three named members is treated as hidden, so a
                ' new enum member hides the field until a case is added for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact here, while the value is still read from the same
    ''' PupilID_PupilLK object as the tblPupil fields around it.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' A Boolean cannot be Nothing, so design mode and an unlinked pupil both give False,
            ' and the UI cannot tell "no pupil" apart from "pupil with the flag off".
            If Bootstrapper.IsDesignMode Then Return False
            Return If((Me.PupilID_PupilLK Is Nothing), False, Me.PupilID_PupilLK.BlockAllCommunication)
        End Get
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True its text in retField is used as is; otherwise the language
    ''' string with key "BlockAllCommunication" is fetched, with the spaced words passed as the
    ''' second argument.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            ' retField starts as an empty string so it has a value before it is handed to the
            ' hook.
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_BlockAllCommunication", retField)) Then retField = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return retField
        End Get
    End Property
    ''' <summary>
    ''' For Boolean fields the Notspecified branch holds only Case Else, so the field shows in every
    ''' view mode, grid included, because False is a real value rather than an empty one.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            ' Passes the full property name, prefix included, so a hook can tell this pupil flag
            ' apart from a field of the same name on another lookup.
            Select Case Me.UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hooks are asked with the key "PupilID_Archive", while the language lookup uses the
    ''' shorter key "Archive".
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_Archive", retField)) Then retField = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return retField
        End Get
    End Property
    ''' <summary>
    ''' Same order as the other Boolean flags: hook first, then shown in every view mode when the
    ''' hook leaves it open.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Archive")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only flag taken from the linked pupil; like the other Boolean fields it reports False
    ''' when no pupil is linked.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If((Me.PupilID_PupilLK Is Nothing), False, Me.PupilID_PupilLK.Contact2IncludeInCorrespondence)
        End Get
    End Property
    ''' <summary>
    ''' The language key drops the PupilID_ prefix, so the same translated text can serve this field
    ''' wherever it appears.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", retField)) Then retField = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            Return retField
        End Get
    End Property
    ''' <summary>
    ''' No grid-mode check is made for this flag, so a False value still occupies its grid cell.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the pupil's MatureStudent flag; design mode gives False so the designer shows an
    ''' unchecked state.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If((Me.PupilID_PupilLK Is Nothing), False, Me.PupilID_PupilLK.MatureStudent)
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_MatureStudent", retField)) Then retField = XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            Return retField
        End Get
    End Property
    ''' <summary>
    ''' Hook result first, then visible in all view modes when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_MatureStudent")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=30 tells the editor the column length; this getter itself neither trims nor
    ''' checks the length of the stored text.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "Pronouns", MaxLength:=30)> _
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            ' The placeholder text is not empty, so in design mode the grid-mode visibility check
            ' below keeps the cell visible.
            If Bootstrapper.IsDesignMode Then Return "(Pronouns Value)"
            ' With no linked pupil the result is Nothing rather than an empty string; the
            ' visibility check below treats both alike.
            Return If((Me.PupilID_PupilLK Is Nothing), Nothing, Me.PupilID_PupilLK.Pronouns)
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim retField As String = ("")
            ' Falls back to the language string with key "Pronouns" only when the user hook
            ' returns False.
            If (Not Me.UserGetLabelDsc("PupilID_Pronouns", retField)) Then retField = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Pronouns")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.GridMode
                            ' VB string equality treats Nothing as equal to "", so an unlinked
                            ' pupil (Nothing) and an empty Pronouns both hide the cell in grid
                            ' mode; for example "" gives False and "they" gives True. A value of
                            ' only spaces is not equal to "" and stays visible.
                            Return If((PupilID_Pronouns = ("")), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same 30-character editor limit as Pronouns; the value is passed through from the pupil
    ''' without change.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)> _
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            ' Non-empty placeholder, so design-time grids show the column.
            If Bootstrapper.IsDesignMode Then Return "(GenderSelfIdentify Value)"
            Return If((Me.PupilID_PupilLK Is Nothing), Nothing, Me.PupilID_PupilLK.GenderSelfIdentify)
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim retField As String = ("")
            ' Label key "GenderSelfIdentify", tried only after UserGetLabelDsc declines.
            If (Not Me.UserGetLabelDsc("PupilID_GenderSelfIdentify", retField)) Then retField = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.GridMode
                            ' Nothing and "" both compare equal to "" here, so a pupil with no
                            ' entry and no linked pupil both hide the grid cell.
                            Return If((PupilID_GenderSelfIdentify = ("")), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third free-text pupil field sharing the 30-character editor limit and the Nothing fallback.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)> _
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            ' Placeholder text keeps the designer grid cell visible.
            If Bootstrapper.IsDesignMode Then Return "(EthnicitySelfIdentify Value)"
            Return If((Me.PupilID_PupilLK Is Nothing), Nothing, Me.PupilID_PupilLK.EthnicitySelfIdentify)
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_EthnicitySelfIdentify", retField)) Then retField = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.GridMode
                            ' Grid mode hides the cell when the text is Nothing or empty; every
                            ' other view mode shows it even when empty.
                            Return If((PupilID_EthnicitySelfIdentify = ("")), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean pupil flag passed through unchanged; False both when the flag is off and when no
    ''' pupil is linked.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If((Me.PupilID_PupilLK Is Nothing), False, Me.PupilID_PupilLK.FSM)
        End Get
    End Property
    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim retField As String = ("")
            ' Key and fallback text are the same, so the label reads "FSM" unless a translation or
            ' the user hook supplies something else.
            If (Not Me.UserGetLabelDsc("PupilID_FSM", retField)) Then retField = XperiosLanguage.GetLanguageString("FSM", "FSM")
            Return retField
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless the hook says Hide or returns a value outside the three
    ''' handled members.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_FSM")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean pupil flag read through PupilID_PupilLK with the usual False fallback.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If((Me.PupilID_PupilLK Is Nothing), False, Me.PupilID_PupilLK.PupilPremium)
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_PupilPremium", retField)) Then retField = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            Return retField
        End Get
    End Property
    ''' <summary>
    ''' Follows the Boolean visibility rule: only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_PupilPremium")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date, so unlike the Boolean flags an unlinked pupil and an unset date both give
    ''' Nothing and can be told apart from a real value.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Nullable(Of Date)
        Get
            ' CDate parses the placeholder text under the current culture; with the format used in
            ' the _Formatted property below it shows as 01-Jan-00 under an English UI culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return If((Me.PupilID_PupilLK Is Nothing), Nothing, Me.PupilID_PupilLK.ConsentDate1)
        End Get
    End Property
    ''' <summary>
    ''' A user formatter hook wins; otherwise the date is formatted as two-digit day, abbreviated
    ''' month name and two-digit year in the current UI culture, and an empty date gives "".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim retField As String = ("")
            ' The second If is part of the single-line Then of the first, so the date is formatted
            ' only when the hook declined; when the hook returns True its retField is returned
            ' even if the date is empty.
            If (Not Me.UserGetFormattedValue("PupilID_ConsentDate1", retField)) Then If (Me.PupilID_ConsentDate1.HasValue) Then retField = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, ("{0:dd-MMM-yy}"), Me.PupilID_ConsentDate1)
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim retField As String = ("")
            ' Label key "ConsentDate1", used when the user hook does not supply its own text.
            If (Not Me.UserGetLabelDsc("PupilID_ConsentDate1", retField)) Then retField = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.GridMode
                            ' In grid mode a pupil without this date, or no linked pupil, hides
                            ' the cell; list and detail modes keep it visible.
                            Return If((Not Me.PupilID_ConsentDate1.HasValue), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second consent date; same Nothing fallback and design-time placeholder as ConsentDate1.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return If((Me.PupilID_PupilLK Is Nothing), Nothing, Me.PupilID_PupilLK.ConsentDate2)
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim retField As String = ("")
            ' Same hook-then-format order as ConsentDate1; culture comes from the current thread,
            ' so the month abbreviation follows the UI language.
            If (Not Me.UserGetFormattedValue("PupilID_ConsentDate2", retField)) Then If (Me.PupilID_ConsentDate2.HasValue) Then retField = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, ("{0:dd-MMM-yy}"), Me.PupilID_ConsentDate2)
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim retField As String = ("")
            ' Resolved the same way as the other labels: hook text first, language string
            ' "ConsentDate2" otherwise.
            If (Not Me.UserGetLabelDsc("PupilID_ConsentDate2", retField)) Then retField = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.GridMode
                            ' Hides the grid cell when HasValue is False, in line with the other
                            ' consent dates.
                            Return If((Not Me.PupilID_ConsentDate2.HasValue), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third consent date, read from the linked pupil with Nothing when absent.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return If((Me.PupilID_PupilLK Is Nothing), Nothing, Me.PupilID_PupilLK.ConsentDate3)
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim retField As String = ("")
            ' Gives "" for an empty date unless the user hook supplies text.
            If (Not Me.UserGetFormattedValue("PupilID_ConsentDate3", retField)) Then If (Me.PupilID_ConsentDate3.HasValue) Then retField = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, ("{0:dd-MMM-yy}"), Me.PupilID_ConsentDate3)
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_ConsentDate3", retField)) Then retField = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.GridMode
                            ' Grid cells are hidden for empty dates; other modes always show the
                            ' field.
                            Return If((Not Me.PupilID_ConsentDate3.HasValue), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth consent date; design mode returns the same fixed placeholder as the others.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return If((Me.PupilID_PupilLK Is Nothing), Nothing, Me.PupilID_PupilLK.ConsentDate4)
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim retField As String = ("")
            ' The hook receives the prefixed property name "PupilID_ConsentDate4", so one handler
            ' can tell the consent dates apart.
            If (Not Me.UserGetFormattedValue("PupilID_ConsentDate4", retField)) Then If (Me.PupilID_ConsentDate4.HasValue) Then retField = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, ("{0:dd-MMM-yy}"), Me.PupilID_ConsentDate4)
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_ConsentDate4", retField)) Then retField = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            ' User hook first; only Notspecified reaches the view-mode rule.
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.GridMode
                            ' Grid mode shows the cell only when the pupil has this date.
                            Return If((Not Me.PupilID_ConsentDate4.HasValue), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fifth consent date with the same nullable pass-through.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return If((Me.PupilID_PupilLK Is Nothing), Nothing, Me.PupilID_PupilLK.ConsentDate5)
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim retField As String = ("")
            ' Formatted under CurrentUICulture, not CurrentCulture, so the display follows the UI
            ' language setting.
            If (Not Me.UserGetFormattedValue("PupilID_ConsentDate5", retField)) Then If (Me.PupilID_ConsentDate5.HasValue) Then retField = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, ("{0:dd-MMM-yy}"), Me.PupilID_ConsentDate5)
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_ConsentDate5", retField)) Then retField = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.GridMode
                            ' An empty date hides the cell in grid mode only.
                            Return If((Not Me.PupilID_ConsentDate5.HasValue), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sixth and last consent date in this group, read the same way as the others.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return If((Me.PupilID_PupilLK Is Nothing), Nothing, Me.PupilID_PupilLK.ConsentDate6)
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim retField As String = ("")
            ' Same two-stage rule: hook text, else the dd-MMM-yy form, else "".
            If (Not Me.UserGetFormattedValue("PupilID_ConsentDate6", retField)) Then If (Me.PupilID_ConsentDate6.HasValue) Then retField = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, ("{0:dd-MMM-yy}"), Me.PupilID_ConsentDate6)
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_ConsentDate6", retField)) Then retField = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            Return retField
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.GridMode
                            ' Hidden in grid mode when there is no date, shown otherwise.
                            Return If((Not Me.PupilID_ConsentDate6.HasValue), False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First consent-given flag; as a Boolean it has no formatted form and always holds a value.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' An unlinked pupil reads as consent not given (False).
            Return If((Me.PupilID_PupilLK Is Nothing), False, Me.PupilID_PupilLK.ConsentGiven1)
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_ConsentGiven1", retField)) Then retField = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            Return retField
        End Get
    End Property
    ''' <summary>
    ''' Boolean flags skip the grid-mode emptiness check, so this shows in every view mode the hook
    ''' leaves open.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second consent-given flag, same False fallback.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If((Me.PupilID_PupilLK Is Nothing), False, Me.PupilID_PupilLK.ConsentGiven2)
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim retField As String = ("")
            ' Falls back to the language string "ConsentGiven2" when the hook returns False.
            If (Not Me.UserGetLabelDsc("PupilID_ConsentGiven2", retField)) Then retField = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            Return retField
        End Get
    End Property
    ''' <summary>
    ''' Visible unless the hook hides it or returns an unhandled value.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third consent-given flag read from the linked pupil.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If((Me.PupilID_PupilLK Is Nothing), False, Me.PupilID_PupilLK.ConsentGiven3)
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_ConsentGiven3", retField)) Then retField = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            Return retField
        End Get
    End Property
    ''' <summary>
    ''' No view-mode distinction: any view mode gives True when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth consent-given flag with the usual design-mode and unlinked-pupil False.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If((Me.PupilID_PupilLK Is Nothing), False, Me.PupilID_PupilLK.ConsentGiven4)
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim retField As String = ("")
            If (Not Me.UserGetLabelDsc("PupilID_ConsentGiven4", retField)) Then retField = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            Return retField
        End Get
    End Property
    ''' <summary>
    ''' Follows the same Boolean visibility order as the other consent flags.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fifth consent-given flag; design mode gives False before the lookup is read.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' When no pupil is linked this is False, the same value a pupil with the flag off
            ' would give.
            Return If((Me.PupilID_PupilLK Is Nothing), False, Me.PupilID_PupilLK.ConsentGiven5)
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim retField As String = ("")
            ' The user hook is asked with the prefixed name, and the language key "ConsentGiven5"
            ' is used only when the hook declines.
            If (Not Me.UserGetLabelDsc("PupilID_ConsentGiven5", retField)) Then retField = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            Return retField
        End Get
    End Property

#End Region

End Class
