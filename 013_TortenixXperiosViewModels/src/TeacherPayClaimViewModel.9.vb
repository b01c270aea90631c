' Exposes read-only values for the claim from four linked lookup records (diary entry, pay scale,
' task result and teacher), each paired with a label and a visibility flag for binding. Every
' value getter reads its lookup property once, returns Nothing when that lookup is absent, and in
' design mode returns a fixed value without touching the lookup at all. Labels and formatted text
' first ask an overridable hook keyed by the prefixed property name, and fall back to the language
' table or built-in formatting only when the hook returns False. Visibility asks
' UserCodeCheckVisibility first. Only when it answers Notspecified does the current ViewMode
' decide, and in read-only mode that usually hides empty values.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore.DataAPIs.Translate

Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel
    '--- Properties for DiaryID Below Here ---
    Public ReadOnly Property DiaryID_BandTimeEquivType_Visible As Boolean
        Get
            ' The hook's answer wins outright. When it is Notspecified, no branch of the inner
            ' Select returns, so every view mode reaches Return True and this field shows unless
            ' the hook hides it.
            Select Case UserCodeCheckVisibility("DiaryID_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' The inner Select has empty branches, so it has no effect here. Control always
                ' continues to the Return True after End Select.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute records the source table and column for the editor. Integer? lets the value be
    ''' Nothing when no diary record is linked.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property DiaryID_ContactTimeBand1Pupils As Integer?
        Get
            ' Design mode returns 1 before DiaryID_DiaryLK is evaluated, so the lookup is never
            ' read at design time.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup is read into a local once, so the null check and the property read below
            ' act on the same object.
            Dim tempDiaryID As LKDiaryViewModel = DiaryID_DiaryLK
            If tempDiaryID Is Nothing Then Return Nothing
            ' The diary's count passes through unchanged. Nothing stays Nothing because the
            ' property type is nullable.
            Return tempDiaryID.ContactTimeBand1Pupils
        End Get
    End Property
    ''' <summary>
    ''' Labels come from one of two sources. UserGetLabelDsc is tried first with the prefixed name
    ''' "DiaryID_ContactTimeBand1Pupils"; it fills tempLabel by reference and returns True when it
    ''' supplied text. Otherwise the language table is asked for the unprefixed column key, and the
    ''' English text is the fallback when the table has no entry.
    ''' </summary>
    Public ReadOnly Property DiaryID_ContactTimeBand1Pupils_Label As String
        Get
            Dim tempLabel As String = ""
            ' If the hook returns False, anything it wrote into tempLabel is replaced by the
            ' language lookup. A hook must return True for its text to be used.
            If (Not UserGetLabelDsc("DiaryID_ContactTimeBand1Pupils", tempLabel)) Then
                tempLabel = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
            End If
            Return tempLabel
        End Get
    End Property
    ''' <summary>
    ''' This follows the same hook-then-view-mode order as the other visibility properties, but adds
    ''' a zero test in read-only mode.
    ''' </summary>
    Public ReadOnly Property DiaryID_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' In read-only mode a count of 0 hides the field; for example, 0
                            ' pupils returns False and 12 returns True. Modify and New have empty
                            ' branches, fall through to Return True, and so show the field even
                            ' when the count is 0.
                            Return If(DiaryID_ContactTimeBand1Pupils = 0, False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The duration is a Single?, so fractional values are kept and Nothing is returned when no
    ''' diary is linked.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property DiaryID_ContactTimeBand1Duration As Single?
        Get
            ' The literal 1 is widened to Single? for the design-mode result.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim tempDiaryID As LKDiaryViewModel = DiaryID_DiaryLK
            If tempDiaryID Is Nothing Then Return Nothing
            Return tempDiaryID.ContactTimeBand1Duration
        End Get
    End Property
    ''' <summary>
    ''' Formatted text is produced in two steps. UserGetFormattedValue may supply the whole string.
    ''' Otherwise "{0}" formatting uses the current culture, so 1.5 appears as "1.5" or "1,5"
    ''' depending on the culture. A Nothing value formats to an empty string because String.Format
    ''' writes nothing for a null argument.
    ''' </summary>
    Public ReadOnly Property DiaryID_ContactTimeBand1Duration_Formatted As String
        Get
            Dim tempLabel As String = ""
            ' Unlike the date formatters further down, this one assigns to tempLabel and returns
            ' it once, so both paths leave through the same Return.
            If (Not UserGetFormattedValue("DiaryID_ContactTimeBand1Duration", tempLabel)) Then
                tempLabel = String.Format("{0}", DiaryID_ContactTimeBand1Duration)
            End If
            Return tempLabel
        End Get
    End Property
    ''' <summary>
    ''' The prefixed name is passed to the hook and the bare column name to the language table, the
    ''' same split used by every label in this class.
    ''' </summary>
    Public ReadOnly Property DiaryID_ContactTimeBand1Duration_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("DiaryID_ContactTimeBand1Duration", tempLabel)) Then
                tempLabel = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property DiaryID_ContactTimeBand1Duration_Visible As Boolean
        Get
            ' The hook is consulted before the view mode, so a Show from the hook displays the
            ' field even when the duration is 0 in read-only mode.
            Select Case UserCodeCheckVisibility("DiaryID_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A duration of 0 hides the field in read-only mode, while 0.25 shows
                            ' it. In Modify and New the zero is still shown.
                            Return If(DiaryID_ContactTimeBand1Duration = 0, False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Band 2 duration mirrors band 1: same table, same nullable Single, and the same design-mode
    ''' value of 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property DiaryID_ContactTimeBand2Duration As Single?
        Get
            ' Returning before the lookup keeps design-time rendering independent of
            ' DiaryID_DiaryLK.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim tempDiaryID As LKDiaryViewModel = DiaryID_DiaryLK
            If tempDiaryID Is Nothing Then Return Nothing
            Return tempDiaryID.ContactTimeBand2Duration
        End Get
    End Property
    ''' <summary>
    ''' The format hook is keyed by "DiaryID_ContactTimeBand2Duration". Overriding band 1's
    ''' formatting does not affect this one.
    ''' </summary>
    Public ReadOnly Property DiaryID_ContactTimeBand2Duration_Formatted As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetFormattedValue("DiaryID_ContactTimeBand2Duration", tempLabel)) Then
                ' With no hook text, the value is formatted with the current culture, and Nothing
                ' yields an empty string.
                tempLabel = String.Format("{0}", DiaryID_ContactTimeBand2Duration)
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property DiaryID_ContactTimeBand2Duration_Label As String
        Get
            Dim tempLabel As String = ""
            ' The language key "ContactTimeBand2Duration" is separate from band 1's key, so the
            ' two can be translated differently.
            If (Not UserGetLabelDsc("DiaryID_ContactTimeBand2Duration", tempLabel)) Then
                tempLabel = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property DiaryID_ContactTimeBand2Duration_Visible As Boolean
        Get
            ' The visibility key matches the property name, which lets band 2 be hidden while band
            ' 1 stays visible.
            Select Case UserCodeCheckVisibility("DiaryID_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A zero band 2 duration hides the field in read-only mode. Any
                            ' non-zero value, including negatives, shows it.
                            Return If(DiaryID_ContactTimeBand2Duration = 0, False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' GroupID is read through the same diary lookup, although the attribute names a different
    ''' table from the band fields.
    ''' </summary>
    <VSEditor("tblActivityPlan", "GroupID")>
    Public ReadOnly Property DiaryID_GroupID As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, which is not Nothing. The read-only
            ' visibility test below therefore shows the field at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim tempDiaryID As LKDiaryViewModel = DiaryID_DiaryLK
            ' With no diary linked the result is Nothing, which is what the read-only visibility
            ' test checks for.
            If tempDiaryID Is Nothing Then Return Nothing
            Return tempDiaryID.GroupID
        End Get
    End Property
    Public ReadOnly Property DiaryID_GroupID_Label As String
        Get
            Dim tempLabel As String = ""
            ' The hook key is the prefixed name, so another lookup's GroupID would not collide
            ' with this one even though the language key "GroupID" is shared.
            If (Not UserGetLabelDsc("DiaryID_GroupID", tempLabel)) Then
                tempLabel = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property DiaryID_GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' Guid fields have no zero test. Only Nothing hides them in read-only
                            ' mode, which happens when the diary lookup is absent or its GroupID
                            ' is Nothing.
                            Return If(DiaryID_GroupID Is Nothing, False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityPlan", "EventID")>
    Public ReadOnly Property DiaryID_EventID As Guid?
        Get
            ' The design-mode result is a fixed parsed Guid rather than Nothing, matching GroupID
            ' above.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim tempDiaryID As LKDiaryViewModel = DiaryID_DiaryLK
            If tempDiaryID Is Nothing Then Return Nothing
            ' EventID is passed through as stored on the diary lookup. A Nothing on the lookup
            ' stays Nothing here.
            Return tempDiaryID.EventID
        End Get
    End Property
    Public ReadOnly Property DiaryID_EventID_Label As String
        Get
            Dim tempLabel As String = ""
            ' If the hook declines, the language key "EventID" supplies the text, with "Event ID"
            ' as the fallback.
            If (Not UserGetLabelDsc("DiaryID_EventID", tempLabel)) Then
                tempLabel = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property DiaryID_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' In read-only mode the field is hidden only when EventID is Nothing.
                            ' Any Guid value, including one that is all zeros, counts as present.
                            Return If(DiaryID_EventID Is Nothing, False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=30 is passed to the editor attribute along with the table and column; the getter
    ''' itself does not enforce it.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property DiaryID_SubjectDsc As String
        Get
            ' In design mode the text names the column in brackets, so a designer shows which
            ' field is bound.
            If Bootstrapper.IsDesignMode Then Return "(SubjectDsc Value)"
            Dim tempDiaryID As LKDiaryViewModel = DiaryID_DiaryLK
            ' A missing diary gives Nothing rather than an empty string. The visibility test below
            ' treats the two alike.
            If tempDiaryID Is Nothing Then Return Nothing
            Return tempDiaryID.SubjectDsc
        End Get
    End Property
    Public ReadOnly Property DiaryID_SubjectDsc_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("DiaryID_SubjectDsc", tempLabel)) Then
                ' The language key is "SubjectDsc", but the English fallback is just "Subject".
                tempLabel = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property DiaryID_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' VB string equality treats Nothing as equal to "". An absent diary,
                            ' for which the getter returns Nothing, and an empty subject both hide
                            ' the field in read-only mode.
                            Return If(DiaryID_SubjectDsc = "", False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '--- Properties for PayScale Below Here ---
    <VSEditor("tblPayScale", "PayScaleDsc", MaxLength:=30)>
    Public ReadOnly Property PayScale_PayScaleDsc As String
        Get
            ' The pay scale description follows the same pattern through PayScale_PayScaleLK. In
            ' design mode the bracketed column name is returned without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return "(PayScaleDsc Value)"
            Dim tempPayScale As LKPayScaleViewModel = PayScale_PayScaleLK
            ' No pay scale linked gives Nothing, which the read-only visibility test treats as
            ' empty.
            If tempPayScale Is Nothing Then Return Nothing
            Return tempPayScale.PayScaleDsc
        End Get
    End Property
    Public ReadOnly Property PayScale_PayScaleDsc_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("PayScale_PayScaleDsc", tempLabel)) Then
                ' The fallback label text is "Pay Scale", although the key is "PayScaleDsc".
                tempLabel = XperiosLanguage.GetLanguageString("PayScaleDsc", "Pay Scale")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property PayScale_PayScaleDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayScale_PayScaleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' Nothing and "" compare equal here, so an unlinked pay scale and a
                            ' blank description are hidden alike in read-only mode.
                            Return If(PayScale_PayScaleDsc = "", False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Archive labels are requested from the hook by the prefixed names "PayScale_Archive" and
    ''' "TaskResult_Archive", but both fall back to the shared language key "Archive". They can be
    ''' relabelled independently while defaulting to the same text.
    ''' </summary>
    Public ReadOnly Property PayScale_Archive_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("PayScale_Archive", tempLabel)) Then
                tempLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property PayScale_Archive_Visible As Boolean
        Get
            ' There is no read-only emptiness test here. Without a hook decision the field shows
            ' in every view mode.
            Select Case UserCodeCheckVisibility("PayScale_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '--- Properties for TaskResult Below Here ---
    <VSEditor("tblTaskResult", "TaskResultDsc", MaxLength:=30)>
    Public ReadOnly Property TaskResult_TaskResultDsc As String
        Get
            ' The task result fields read through TaskResult_TaskResultLK. Each getter returns
            ' early in design mode and returns Nothing when no task result is linked.
            If Bootstrapper.IsDesignMode Then Return "(TaskResultDsc Value)"
            Dim tempTaskResult As LKTaskResultViewModel = TaskResult_TaskResultLK
            ' For this String property Nothing is returned as is. The Boolean properties below
            ' turn the same early return into False.
            If tempTaskResult Is Nothing Then Return Nothing
            Return tempTaskResult.TaskResultDsc
        End Get
    End Property
    Public ReadOnly Property TaskResult_TaskResultDsc_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TaskResult_TaskResultDsc", tempLabel)) Then
                ' The language key is "TaskResultDsc", and the English fallback drops the "Dsc"
                ' suffix.
                tempLabel = XperiosLanguage.GetLanguageString("TaskResultDsc", "Task Result")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_TaskResultDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult_TaskResultDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' A Nothing or empty short description hides the field in read-only
                            ' mode, and is shown in Modify and New.
                            Return If(TaskResult_TaskResultDsc = "", False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The long description allows MaxLength:=500, compared with 30 for the short one. The
    ''' attribute carries this value; the getter does not check it.
    ''' </summary>
    <VSEditor("tblTaskResult", "TaskResultFullDsc", MaxLength:=500)>
    Public ReadOnly Property TaskResult_TaskResultFullDsc As String
        Get
            ' Design mode returns a bracketed column name, so the read-only test below sees text
            ' and shows the field.
            If Bootstrapper.IsDesignMode Then Return "(TaskResultFullDsc Value)"
            Dim tempTaskResult As LKTaskResultViewModel = TaskResult_TaskResultLK
            If tempTaskResult Is Nothing Then Return Nothing
            Return tempTaskResult.TaskResultFullDsc
        End Get
    End Property
    Public ReadOnly Property TaskResult_TaskResultFullDsc_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TaskResult_TaskResultFullDsc", tempLabel)) Then
                ' The fallback label is "Task Result Full", derived from the key without its "Dsc"
                ' suffix.
                tempLabel = XperiosLanguage.GetLanguageString("TaskResultFullDsc", "Task Result Full")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_TaskResultFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult_TaskResultFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' The long description is hidden in read-only mode only when it is
                            ' Nothing or "". Whitespace-only text still shows.
                            Return If(TaskResult_TaskResultFullDsc = "", False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flags from the task result are not nullable, so the absence of a lookup cannot be
    ''' told apart from a False flag.
    ''' </summary>
    <VSEditor("tblTaskResult", "MarkAsDelivered")>
    Public ReadOnly Property TaskResult_MarkAsDelivered As Boolean
        Get
            ' Design mode returns False for this flag without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Dim tempTaskResult As LKTaskResultViewModel = TaskResult_TaskResultLK
            ' For a Boolean property, Return Nothing yields the default value False. A missing
            ' task result therefore reads the same as an unset flag.
            If tempTaskResult Is Nothing Then Return Nothing
            ' CBool converts the lookup's value to Boolean before it is returned.
            Return CBool(tempTaskResult.MarkAsDelivered)
        End Get
    End Property
    Public ReadOnly Property TaskResult_MarkAsDelivered_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TaskResult_MarkAsDelivered", tempLabel)) Then
                ' The hook may supply the label. Otherwise the "MarkAsDelivered" key is looked up,
                ' with "Mark As Delivered" as the fallback.
                tempLabel = XperiosLanguage.GetLanguageString("MarkAsDelivered", "Mark As Delivered")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_MarkAsDelivered_Visible As Boolean
        Get
            ' Boolean flags have no read-only test, so False does not hide the field. Only the
            ' hook can hide it.
            Select Case UserCodeCheckVisibility("TaskResult_MarkAsDelivered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' PayTeacher follows the MarkAsDelivered pattern: a fixed False in design mode and False when
    ''' no task result is linked.
    ''' </summary>
    <VSEditor("tblTaskResult", "PayTeacher")>
    Public ReadOnly Property TaskResult_PayTeacher As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim tempTaskResult As LKTaskResultViewModel = TaskResult_TaskResultLK
            ' Nothing in a Boolean-returning getter becomes False.
            If tempTaskResult Is Nothing Then Return Nothing
            ' The value read from the lookup is converted with CBool.
            Return CBool(tempTaskResult.PayTeacher)
        End Get
    End Property
    Public ReadOnly Property TaskResult_PayTeacher_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TaskResult_PayTeacher", tempLabel)) Then
                ' The hook key "TaskResult_PayTeacher" is distinct from the language key
                ' "PayTeacher".
                tempLabel = XperiosLanguage.GetLanguageString("PayTeacher", "Pay Teacher")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_PayTeacher_Visible As Boolean
        Get
            ' With no hook decision this flag shows in all three view modes, whatever its value.
            Select Case UserCodeCheckVisibility("TaskResult_PayTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ChargeCustomer follows the same rules as the other task result flags.
    ''' </summary>
    <VSEditor("tblTaskResult", "ChargeCustomer")>
    Public ReadOnly Property TaskResult_ChargeCustomer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim tempTaskResult As LKTaskResultViewModel = TaskResult_TaskResultLK
            ' A missing task result gives False here through the Boolean default for Nothing.
            If tempTaskResult Is Nothing Then Return Nothing
            Return CBool(tempTaskResult.ChargeCustomer)
        End Get
    End Property
    Public ReadOnly Property TaskResult_ChargeCustomer_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TaskResult_ChargeCustomer", tempLabel)) Then
                tempLabel = XperiosLanguage.GetLanguageString("ChargeCustomer", "Charge Customer")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_ChargeCustomer_Visible As Boolean
        Get
            ' This field is visible by default in every view mode. A Hide from the hook, or an
            ' enum value other than the three named ones, is the only way it returns False.
            Select Case UserCodeCheckVisibility("TaskResult_ChargeCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MakeupRequired follows the same pattern: design-mode False, a Nothing lookup read as False,
    ''' and a CBool conversion otherwise.
    ''' </summary>
    <VSEditor("tblTaskResult", "MakeupRequired")>
    Public ReadOnly Property TaskResult_MakeupRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim tempTaskResult As LKTaskResultViewModel = TaskResult_TaskResultLK
            ' Here too, Return Nothing inside a Boolean property yields False.
            If tempTaskResult Is Nothing Then Return Nothing
            Return CBool(tempTaskResult.MakeupRequired)
        End Get
    End Property
    Public ReadOnly Property TaskResult_MakeupRequired_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TaskResult_MakeupRequired", tempLabel)) Then
                tempLabel = XperiosLanguage.GetLanguageString("MakeupRequired", "Makeup Required")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_MakeupRequired_Visible As Boolean
        Get
            ' The inner Select has no returning branch, so Notspecified always ends at Return
            ' True.
            Select Case UserCodeCheckVisibility("TaskResult_MakeupRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=9 is passed to the attribute for the colour text. The getter returns the lookup's
    ''' string unchanged.
    ''' </summary>
    <VSEditor("tblTaskResult", "ColourHex", MaxLength:=9)>
    Public ReadOnly Property TaskResult_ColourHex As String
        Get
            ' The design-mode text names the column in brackets and is not a colour value.
            If Bootstrapper.IsDesignMode Then Return "(ColourHex Value)"
            Dim tempTaskResult As LKTaskResultViewModel = TaskResult_TaskResultLK
            If tempTaskResult Is Nothing Then Return Nothing
            Return tempTaskResult.ColourHex
        End Get
    End Property
    Public ReadOnly Property TaskResult_ColourHex_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TaskResult_ColourHex", tempLabel)) Then
                tempLabel = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult_ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' An empty or Nothing colour hides the field in read-only mode. Any
                            ' non-empty text shows it, whatever its content.
                            Return If(TaskResult_ColourHex = "", False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' AvailableOnline is read like the other flags and is False when no task result is linked.
    ''' </summary>
    <VSEditor("tblTaskResult", "AvailableOnline")>
    Public ReadOnly Property TaskResult_AvailableOnline As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim tempTaskResult As LKTaskResultViewModel = TaskResult_TaskResultLK
            ' The Boolean default turns this Nothing into False.
            If tempTaskResult Is Nothing Then Return Nothing
            Return CBool(tempTaskResult.AvailableOnline)
        End Get
    End Property
    Public ReadOnly Property TaskResult_AvailableOnline_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TaskResult_AvailableOnline", tempLabel)) Then
                tempLabel = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_AvailableOnline_Visible As Boolean
        Get
            ' No view-mode test applies to this flag, so it shows unless the hook hides it.
            Select Case UserCodeCheckVisibility("TaskResult_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' RegisterKey is a Guid? and is Nothing when the lookup is absent or has no key.
    ''' </summary>
    <VSEditor("tblTaskResult", "RegisterKey")>
    Public ReadOnly Property TaskResult_RegisterKey As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so the read-only visibility test shows the
            ' field at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim tempTaskResult As LKTaskResultViewModel = TaskResult_TaskResultLK
            If tempTaskResult Is Nothing Then Return Nothing
            Return tempTaskResult.RegisterKey
        End Get
    End Property
    Public ReadOnly Property TaskResult_RegisterKey_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TaskResult_RegisterKey", tempLabel)) Then
                ' If the hook declines, the "RegisterKey" language entry is used, falling back to
                ' "Register Key".
                tempLabel = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_RegisterKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult_RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' In read-only mode only a Nothing key hides the field. Any Guid value
                            ' shows it.
                            Return If(TaskResult_RegisterKey Is Nothing, False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The hook name is prefixed with "TaskResult_", so this label can differ from the pay scale's
    ''' Archive label even though both default to the "Archive" language text.
    ''' </summary>
    Public ReadOnly Property TaskResult_Archive_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TaskResult_Archive", tempLabel)) Then
                tempLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_Archive_Visible As Boolean
        Get
            ' Visible by default in every view mode, matching the pay scale's Archive flag.
            Select Case UserCodeCheckVisibility("TaskResult_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '--- Properties for TeacherID Below Here ---
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As Date?
        Get
            ' Design mode returns CDate of a fixed text, which is parsed using the current
            ' culture's date rules.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim tempTeacherID As LKTeacherViewModel = TeacherID_TeacherLK
            ' No teacher linked gives Nothing, which the formatter turns into an empty string and
            ' read-only visibility turns into hidden.
            If tempTeacherID Is Nothing Then Return Nothing
            Return tempTeacherID.DateStarted
        End Get
    End Property
    ''' <summary>
    ''' Formatted dates take one of two paths. The hook's text is returned when it supplies one.
    ''' Otherwise a Nothing date returns "" before any formatting, and a date is written as a
    ''' two-digit day, an abbreviated month name and a two-digit year.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetFormattedValue("TeacherID_DateStarted", tempLabel)) Then
                ' This check and the formatting below both return directly from inside the If.
                ' tempLabel is only returned when the hook supplied it.
                If TeacherID_DateStarted Is Nothing Then Return ""
                ' Month names come from CurrentUICulture, while the duration text above uses
                ' String.Format's default, the current culture. The two can differ when the
                ' display and formatting cultures are set separately.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TeacherID_DateStarted", tempLabel)) Then
                ' The hook key "TeacherID_DateStarted" is tried before the "DateStarted" language
                ' key.
                tempLabel = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ReadOnly
                            ' In read-only mode a start date of Nothing hides the field. In Modify
                            ' and New it shows even when empty.
                            Return If(TeacherID_DateStarted Is Nothing, False, True)
                        Case ViewModeEnum.Modify
                        Case ViewModeEnum.New
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' DateFinished follows the same rules as DateStarted: read through the same teacher lookup and
    ''' Nothing when that lookup is absent.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As Date?
        Get
            ' The design-mode value is parsed with CDate in the current culture, like
            ' DateStarted's.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim tempTeacherID As LKTeacherViewModel = TeacherID_TeacherLK
            If tempTeacherID Is Nothing Then Return Nothing
            ' A teacher with no finish date returns Nothing, which the formatter below turns into
            ' an empty string.
            Return tempTeacherID.DateFinished
        End Get
    End Property
    ''' <summary>
    ''' With no hook text, the finish date uses the same "dd-MMM-yy" pattern and CurrentUICulture
    ''' month names as the start date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetFormattedValue("TeacherID_DateFinished", tempLabel)) Then
                If TeacherID_DateFinished Is Nothing Then Return ""
                ' This line is reached only when the date has a value, because Nothing already
                ' returned "" on the line above.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
            End If
            Return tempLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim tempLabel As String = ""
            If (Not UserGetLabelDsc("TeacherID_DateFinished", tempLabel)) Then
                ' If the hook does not supply a label, the "DateFinished" language entry is used,
                ' falling back to "Date Finished".
                tempLabel = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return tempLabel
        End Get
    End Property
End Class
