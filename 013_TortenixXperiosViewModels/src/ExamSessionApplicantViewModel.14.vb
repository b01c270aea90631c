' Read-only properties that expose fields of the applicant's linked pupil record
' (Me.PupilID_PupilLK) to the form designer. Most fields come as a value, label and visibility
' trio that share one key string, such as "PupilID_Adult". Value getters return a fixed
' placeholder in design mode, Nothing when no pupil is linked, and otherwise the pupil's own
' field, reading the lookup again on every call. Label getters first ask UserGetLabelDsc for a
' user caption under the key and fall back to XperiosLanguage. Visibility getters let
' UserCodeCheckVisibility force Hide or Show. On Notspecified they consult Me.ViewMode, and many
' hide empty values in view mode, so those results depend on the pupil lookup too.
Imports Tortenix.Xperios.Core
Public Partial Class ExamSessionApplicantViewModel
#Region "Propery Properties for DevExpress Designer"
    ''' <summary>
    ''' Caption for the looked-after-child field. UserGetLabelDsc fills sStr by reference and
    ''' returns True when a user caption exists under "PupilID_LookedAfterChild". The language
    ''' lookup runs only when it returns False, so a user caption always takes precedence over the
    ''' translated text.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            ' Starts empty so the ByRef call has a defined value to work with, even if
            ' UserGetLabelDsc leaves it untouched on failure.
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_LookedAfterChild", sStr) Then
                ' The fallback uses the resource key "LookedAfterChild", which drops the PupilID_
                ' prefix that the user-caption key carries.
                sStr = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show from user code are final. On Notspecified, both ViewMode branches return True,
    ''' so the field shows in every mode unless user code hides it. This getter never reads the
    ''' pupil record.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            ' Uses the same key string as the label getter. Renaming one without the other splits
            ' the caption and visibility lookups for this field.
            Select Case Me.UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches give True here, so the nested ViewMode test has no effect on
                    ' the result for this field.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Adult flag of the linked pupil, tied by the attribute to the Adult column of tblPupil.
    ''' Because the type is Boolean, Return Nothing yields False. Design mode, an unlinked applicant
    ''' and a pupil whose flag is False therefore all read as False.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            ' Keeps the designer from touching the pupil lookup. Nothing converts to False here.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' Reads the lookup once into a local, so the null check and the field read use the
            ' same instance.
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Adult
        End Get
    End Property
    ''' <summary>
    ''' Follows the same override-then-fallback order as the other captions. The user key is
    ''' "PupilID_Adult"; the language key and its default text are both "Adult".
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Adult", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Shown unless user code hides it. Notspecified returns True in view mode and in every edit
    ''' mode, so a False Adult value is still displayed.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text disability note; the attribute caps it at 10000 characters for the editor. Design
    ''' mode returns a visible placeholder so the designer shows sample text. An unlinked applicant
    ''' gives Nothing, not an empty string.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.DisabilityNote
        End Get
    End Property
    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_DisabilityNote", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' This getter calls the value getter, so each evaluation in view mode goes back through
    ''' PupilID_PupilLK.
    ''' </summary>
    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In view mode the note is hidden when empty. VB's = treats a Nothing
                        ' string as equal to "", so both an unlinked pupil and a blank note hide
                        ' the field. Any other mode keeps the field visible for entry.
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_DisabilityNote = "" Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First of eight nullable Guid disability references copied from the pupil. The design-mode
    ''' result is a parsed Guid, so it has a value and any Is Nothing test on it is False in the
    ''' designer.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            ' With no pupil, Nothing for a Guid? means HasValue is False. It is not a default
            ' Guid, and the visibility getter relies on that.
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Disability1
        End Get
    End Property
    ''' <summary>
    ''' The user key "PupilID_Disability1" and the language key "Disability1" differ only by the
    ''' prefix. The default text adds a space before the digit.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability1", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Hidden in view mode only when the Guid? has no value. That covers a pupil with no first
    ''' disability and an applicant with no pupil. Edit, create and add always show the field for
    ''' selection.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Any assigned Guid counts as non-empty here, whatever its value. Only the
                        ' absence of a value hides the field.
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Disability1 Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second disability slot, read from the Disability2 column. Nothing here orders or
    ''' deduplicates the eight slots, so the same Guid can appear in more than one of them.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Disability2
        End Get
    End Property
    ''' <summary>
    ''' Caption for slot 2. A user caption under "PupilID_Disability2" replaces the "Disability 2"
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability2", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Decided independently of slot 1. In view mode, slot 2 can show while slot 1 is hidden.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Disability2 Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third slot, mapped to Disability3. Like the others, it returns the pupil's value unchanged,
    ''' with no lookup of what the Guid refers to.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Disability3
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability3", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Example: in view mode, slots 1 and 2 are empty and slot 3 is set. Slot 3 shows while slots 1
    ''' and 2 are hidden, so the displayed sequence can have gaps.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Disability3 Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth slot, mapped to Disability4. Each read re-evaluates PupilID_PupilLK rather than using
    ''' a stored value.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Disability4
        End Get
    End Property
    ''' <summary>
    ''' The PupilID_ prefix appears only on the user-caption key. The language table is keyed by the
    ''' bare column name "Disability4".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability4", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rule as the other slots: user Hide or Show first, then in view mode hide
    ''' when the slot has no value.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Disability4 Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fifth slot, mapped to Disability5. Its design-mode placeholder is parsed on every designer
    ''' read.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Disability5
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability5", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Example: Notspecified, view mode, Disability5 assigned gives True. Disability5 unset gives
    ''' False. User code returning Show gives True whether or not a value exists, and Hide gives
    ''' False even when one does.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Disability5 Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sixth slot. A caller that reads all eight slots triggers eight separate reads of
    ''' PupilID_PupilLK.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Disability6
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability6", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' The view-mode emptiness check calls PupilID_Disability6, so in the designer it sees the
    ''' placeholder Guid rather than Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Disability6 Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Seventh slot, mapped to Disability7. It takes the same null guard and pass-through path as
    ''' the other slots.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Disability7
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability7", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Any enum value other than Hide, Show and Notspecified reaches the Case Else, so a new enum
    ''' member would hide this field.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Disability7 Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Eighth and highest-numbered disability slot, mapped to Disability8.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Disability8
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Disability8", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Same per-slot rule. Edit, create and add show all eight slots regardless of how many hold
    ''' values.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Disability8 Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer offset from the pupil. Design mode gives 1. An unlinked pupil gives 0, because
    ''' Return Nothing on an Integer yields zero.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.SchoolYearOffset
        End Get
    End Property
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_SchoolYearOffset", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' The emptiness test is numeric, not string or null, because the value is a non-nullable
    ''' Integer.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' View mode hides the offset when it equals 0. No pupil gives 0 and is
                        ' hidden; an offset of 0 is hidden; -1 or 2 is shown. A real zero offset
                        ' and a missing pupil cannot be told apart here.
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_SchoolYearOffset = 0 Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character code, limited by MaxLength 1. Design mode returns "N", so the formatted text
    ''' maps to a word in the designer.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            If Bootstrapper.IsDesignMode Then Return "N"
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.BeenInCare
        End Get
    End Property
    ''' <summary>
    ''' Display text for the code. A value from UserGetFormattedValue takes precedence. Otherwise N,
    ''' P and Y map to fixed English words, and anything else, including Nothing, gives an empty
    ''' string. These words are literals and are not passed through XperiosLanguage as the captions
    ''' are.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetFormattedValue("PupilID_BeenInCare", sStr) Then
                ' Checked before the Select, so an unlinked pupil yields "" explicitly rather than
                ' falling through the cases.
                If Me.PupilID_BeenInCare Is Nothing Then
                    sStr = ""
                Else
                    Select Case Me.PupilID_BeenInCare
                        Case "N"
                            sStr = "No"
                        Case "P"
                            sStr = "Prefer not to say"
                        Case "Y"
                            sStr = "Yes"
                        ' An unrecognised code such as "X" displays as blank rather than as the
                        ' raw character.
                        Case Else
                            sStr = ""
                    End Select
                End If
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Caption for the care code, keyed "PupilID_BeenInCare" with fallback key "BeenInCare".
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_BeenInCare", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Visibility reads the raw code, not the formatted text. In view mode a code of "X" still
    ''' shows the field, even though its formatted text is empty, while Nothing or "" hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_BeenInCare = "" Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the No choice, under its own key "PupilID_BeenInCare_No". Unlike
    ''' the field-level getters it ignores ViewMode and the current value, so Notspecified always
    ''' shows the option.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key keeps its spelling "PupilID_BeenInCare_PerferNotToSay". A user visibility setting
    ''' must use exactly this string to affect the option.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Hiding the Yes option through user code changes neither PupilID_BeenInCare nor its formatted
    ''' text, which still maps "Y" to "Yes".
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Free-text duration, capped at 50 characters. The stored text is returned as is, with no
    ''' parsing.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.TimeInCare
        End Get
    End Property
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_TimeInCare", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Independent of the care code. A view-mode record with BeenInCare "N" and non-blank
    ''' TimeInCare still shows this field.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Blank or Nothing hides it in view mode, because VB string equality
                        ' treats both as "".
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_TimeInCare = "" Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean like Adult. Design mode, an unlinked pupil and a False flag all read False.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.YoungCarer
        End Get
    End Property
    ''' <summary>
    ''' Caption for the young-carer flag. The fallback key "YoungCarer" is the column name without
    ''' the PupilID_ prefix.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_YoungCarer", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Shown unless user code hides it. A False young-carer flag still appears in view mode,
    ''' because both ViewMode branches return True.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid reference to the first contact. Only the identifier is exposed here.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Contact1ID
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact1ID", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Hidden in view mode when the pupil has no first contact or no pupil is linked.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Contact1ID Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second contact identifier, read independently of Contact1ID. A pupil may have contact 2 set
    ''' while contact 1 is empty, and in view mode only the second then shows.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Contact2ID
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact2ID", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' The same HasValue-based hiding applies. Both contact fields can be hidden at once when
    ''' neither is set.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Contact2ID Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Relationship type for contact 1. It is not cross-checked against Contact1ID, so in view mode
    ''' a type can show even when no contact 1 identifier is present.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Contact1RelationshipType
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact1RelationshipType", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Key "PupilID_Contact1RelationshipType" must match the label getter's key for caption and
    ''' visibility overrides to address the same field.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Contact1RelationshipType Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Relationship type for contact 2, read from the pupil without reference to Contact2ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.Contact2RelationshipType
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim sStr As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact2RelationshipType", sStr) Then
                sStr = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            End If
            Return sStr
        End Get
    End Property
    ''' <summary>
    ''' Visibility depends only on this Guid having a value, not on whether Contact2ID is set.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewMode
                            ''' don't display this one if empty  
                            If Me.PupilID_Contact2RelationshipType Is Nothing Then Return False Else Return True
                        Case Else
                            ''' For edit/Create/add always show this one
                            Return True
                    End Select
                Case Else ''' Should never fire here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Establishment name, capped at 250 characters. It follows the same path as the other string
    ''' fields: a placeholder in design mode, Nothing when unlinked, and the pupil's value
    ''' otherwise.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EducationEstablishment Value)"
            Dim oPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If oPupil Is Nothing Then Return Nothing
            Return oPupil.EducationEstablishment
        End Get
    End Property

#End Region
End Class
