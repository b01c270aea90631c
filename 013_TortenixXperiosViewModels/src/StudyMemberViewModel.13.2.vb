' Exposes read-only fields of the pupil record reached through PupilID_PupilLK for display:
' disability values 2 to 8, school year offset, care history, the young-carer flag, and two
' contacts with their relationship types. Most fields come as a value, a label and a visibility
' property, and BeenInCare also has formatted text and per-option visibility. Every value getter
' checks IsDesignMode first and returns a fixed literal there. Otherwise it returns the record's
' field, or an empty result when PupilID_PupilLK is Nothing. Labels try UserGetLabelDsc before
' XperiosLanguage, and visibility asks UserCodeCheckVisibility for a field key. Nothing is cached,
' so each read recomputes its result.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel


    ''' <summary>
    ''' Turns the visibility setting for key PupilID_Disability1 into a Boolean. Hide gives False,
    ''' Show gives True, and Conditional depends on the view mode and the value. Any setting outside
    ''' these three gives False.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            ' The setting is fetched again on every read, so a changed setting applies the next
            ' time the property is read.
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Emptiness only matters when ViewMode equals ViewModeEnum.ViewMode. In every
                    ' other mode the Else branch returns True, so an empty field is still shown.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Disability1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the Disability2 value of the pupil record. In design mode it returns a Guid parsed
    ''' from a literal and never reads PupilID_PupilLK, so the result there is never Nothing. The
    ''' VSEditor attribute carries tblPupil and the column name.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Without this guard, reading Disability2 through a Nothing PupilID_PupilLK would
                ' throw a NullReferenceException. The guard instead yields Nothing, which the
                ' visibility check below counts as empty.
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.Disability2
            End If
        End Get
    End Property


    ''' <summary>
    ''' Builds the caption. UserGetLabelDsc is asked first with key PupilID_Disability2, and if it
    ''' returns True, whatever txt then holds is returned unchanged. Otherwise XperiosLanguage looks
    ''' up key Disability2, with "Disability 2" passed as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            ' Starting from an empty string means an override that returns True without filling
            ' txt yields "", never Nothing.
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_Disability2", txt) Then
                txt = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Follows the same Hide, Show and Conditional mapping as the Disability1 visibility. Worked
    ''' case: under Conditional with ViewMode equal to ViewModeEnum.ViewMode and PupilID_PupilLK
    ''' Nothing, PupilID_Disability2 is Nothing, so the result is False. The same missing record in
    ''' any other view mode gives True.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Disability2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                ' Reached for any CheckVisibilityEnum value other than Hide, Show or Conditional,
                ' which hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads Disability3 from the pupil record in the same way as PupilID_Disability2. Design mode
    ''' returns the parsed literal, and a missing record returns Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.Disability3
            End If
        End Get
    End Property


    ''' <summary>
    ''' The override key PupilID_Disability3 comes first, then language key Disability3 with default
    ''' "Disability 3".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_Disability3", txt) Then
                txt = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Under Conditional in ViewMode, the field is hidden only when PupilID_Disability3 is Nothing.
    ''' Editing modes always show it.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Disability3 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same lookup as the other disability values, reading Disability4. The Nothing check on
    ''' PupilID_PupilLK must come before the member access.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.Disability4
            End If
        End Get
    End Property


    ''' <summary>
    ''' A label override for PupilID_Disability4 wins. Without one, the language string for
    ''' Disability4 is used.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_Disability4", txt) Then
                txt = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Conditional visibility here tests only PupilID_Disability4. A non-Nothing Guid is shown in
    ''' every mode, and Nothing is shown only outside ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Disability4 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Disability5 value of the pupil record, or Nothing when PupilID_PupilLK is Nothing outside
    ''' design mode.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.Disability5
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for Disability5, from UserGetLabelDsc or from the language key Disability5.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_Disability5", txt) Then
                txt = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Hide and unrecognised settings give False, and Show gives True. Conditional gives False only
    ''' in ViewMode with PupilID_Disability5 Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Disability5 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Disability6 value. Because design mode returns a parsed Guid rather than Nothing, the
    ''' design-time result under Conditional visibility counts as filled.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.Disability6
            End If
        End Get
    End Property


    ''' <summary>
    ''' UserGetLabelDsc is tried with PupilID_Disability6 first, and the language lookup with
    ''' default "Disability 6" is the fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_Disability6", txt) Then
                txt = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Same decision table as the other disability visibilities, applied to PupilID_Disability6.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Disability6 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Disability7 value from PupilID_PupilLK, guarded against a missing record.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.Disability7
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption lookup for Disability7 in the same override-then-language order.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_Disability7", txt) Then
                txt = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode a Nothing PupilID_Disability7 hides the field. Other modes ignore the value.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Disability7 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Disability8 value, the last of the disability fields in this class, read with the same
    ''' design-mode and Nothing guards.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.Disability8
            End If
        End Get
    End Property


    ''' <summary>
    ''' Label for Disability8. The language default text is "Disability 8".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_Disability8", txt) Then
                txt = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Conditional visibility for PupilID_Disability8 hides only in ViewMode when the value is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Disability8 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer rather than a nullable type, so there is no Nothing result. Design mode returns 1,
    ''' and a missing pupil record returns 0.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If IsDesignMode Then
                Return 1
            Else
                ' Because a missing record reports 0, this property cannot tell "no record" apart
                ' from a stored offset of 0.
                If PupilID_PupilLK Is Nothing Then Return 0
                Return PupilID_PupilLK.SchoolYearOffset
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption from override key PupilID_SchoolYearOffset, else language key SchoolYearOffset with
    ''' default "School Year Offset".
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_SchoolYearOffset", txt) Then
                txt = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Here emptiness means the value 0, not Nothing. Worked cases under Conditional in ViewMode: a
    ''' stored offset of -1 or 2 is shown, while a stored 0 or a missing record is hidden. The
    ''' design-mode value of 1 is non-zero and so counts as filled.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_SchoolYearOffset = 0 Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Single-character code, with MaxLength 1 in the attribute, read from the pupil record. Design
    ''' mode returns "N", and a missing record returns Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            If IsDesignMode Then
                Return "N"
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.BeenInCare
            End If
        End Get
    End Property
    ''' <summary>
    ''' Converts the stored code to display text. UserGetFormattedValue may supply the text for key
    ''' PupilID_BeenInCare. Otherwise Nothing becomes "", and the codes N, P and Y become language
    ''' strings. Example: a stored "P" with no override returns the language string for
    ''' BeenInCare_PerferNotToSay, whose default is "Prefer not to say".
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim txt As String = ""

            ' A True result keeps whatever txt holds after the call and skips the code mapping
            ' entirely.
            If Not UserGetFormattedValue("PupilID_BeenInCare", txt) Then
                If Me.PupilID_BeenInCare Is Nothing Then
                    txt = ""

                Else
                    Select Case Me.PupilID_BeenInCare
                        Case "N"
                            txt = XperiosLanguage.GetLanguageString("BeenInCare_No", "No")
                        Case "P"
                            txt = XperiosLanguage.GetLanguageString("BeenInCare_PerferNotToSay", "Prefer not to say")
                        Case "Y"
                            txt = XperiosLanguage.GetLanguageString("BeenInCare_Yes", "Yes")
                        ' Any code other than N, P or Y, including "", yields empty text rather
                        ' than the raw code.
                        Case Else
                            txt = ""
                    End Select

                End If
            End If

            Return txt
        End Get
    End Property


    ''' <summary>
    ''' Caption from override key PupilID_BeenInCare, else language key BeenInCare with default
    ''' "Been In Care".
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_BeenInCare", txt) Then
                txt = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If

            Return txt
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In Visual Basic, comparing a string with "" is also True when the string
                        ' is Nothing. So in ViewMode both a missing record and an empty code hide
                        ' the field, while "N", "P" or "Y" show it.
                        If Me.PupilID_BeenInCare = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the No option of BeenInCare, under key PupilID_BeenInCare_No. Unlike the field
    ''' itself, Conditional returns True here without checking ViewMode or the stored code. The
    ''' option is hidden only by Hide or an unrecognised setting.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same rule for the Prefer-not-to-say option. Its key
    ''' PupilID_BeenInCare_PerferNotToSay matches the stem of the language key used in
    ''' PupilID_BeenInCare_Formatted.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Yes option. Conditional always shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free text from the pupil record. The attribute's MaxLength of 5 * 10 evaluates to 50
    ''' characters. Design mode returns the non-empty literal "(TimeInCare Value)", and a missing
    ''' record returns Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=5 * 10)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If IsDesignMode Then
                Return "(TimeInCare Value)"
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.TimeInCare
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from override key PupilID_TimeInCare, else language key TimeInCare with default
    ''' "Time In Care".
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_TimeInCare", txt) Then
                txt = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If

            Return txt
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_TimeInCare")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' As with BeenInCare, this test is True for both Nothing and "". In
                        ' ViewMode, a missing record or empty text hides the field, while any
                        ' non-empty text, even a single space, shows it.
                        If Me.PupilID_TimeInCare = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean with no empty state. A missing pupil record, a stored False and design mode all
    ''' return False.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If PupilID_PupilLK Is Nothing Then Return False
                Return PupilID_PupilLK.YoungCarer
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption from override key PupilID_YoungCarer, else language key YoungCarer with default
    ''' "Young Carer".
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_YoungCarer", txt) Then
                txt = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If

            Return txt
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_YoungCarer")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode
                        Case Else
                    End Select
                    ' Under Conditional the result is True whatever ViewMode is and whatever the
                    ' flag holds. Only Hide or an unrecognised setting hides the field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact1ID value of the pupil record. Design mode returns a parsed Guid, and without
    ''' PupilID_PupilLK it returns Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.Contact1ID
            End If
        End Get
    End Property


    ''' <summary>
    ''' The override for PupilID_Contact1ID wins. Otherwise the language key Contact1ID is used,
    ''' with "Contact 1ID" as default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1ID", txt) Then
                txt = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1ID")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Under Conditional in ViewMode, the field is hidden when PupilID_Contact1ID is Nothing, which
    ''' also covers a missing pupil record. In other modes it is shown.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Contact1ID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact2ID value, read with the same guards as Contact1ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.Contact2ID
            End If
        End Get
    End Property


    ''' <summary>
    ''' Label for Contact2ID, from the override or from the language key Contact2ID.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2ID", txt) Then
                txt = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2ID")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Same Conditional rule: hidden only in ViewMode when PupilID_Contact2ID is Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Contact2ID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact1RelationshipType value of the pupil record. It is Nothing when there is no record
    ''' outside design mode.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.Contact1RelationshipType
            End If
        End Get
    End Property


    ''' <summary>
    ''' The override key PupilID_Contact1RelationshipType is tried before the language key
    ''' Contact1RelationshipType.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1RelationshipType", txt) Then
                txt = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' This field's visibility depends only on its own value, not on PupilID_Contact1ID. A
    ''' relationship type with no contact is still shown if it is non-Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Contact1RelationshipType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Contact2RelationshipType value, read with the same design-mode and Nothing guards as the
    ''' other Guid fields.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.Contact2RelationshipType
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for Contact2RelationshipType, from the override or from the language fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim txt As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2RelationshipType", txt) Then
                txt = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If

            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Hide and unrecognised settings hide the field, and Show shows it. Under Conditional it is
    ''' hidden only in ViewMode while PupilID_Contact2RelationshipType is Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.PupilID_Contact2RelationshipType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


End Class
