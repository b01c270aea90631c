' Exposes fields of the linked diary record as read-only, display-ready properties: each diary
' field gets a raw value getter and, for most fields, a caption, an optional formatted string and
' a visibility flag. Every value getter reads DiaryID_DiaryLK into a local and copies one field
' from it, returning a fixed sample in design mode and a zero or Nothing default when no diary is
' linked. Caption and formatted getters first ask the user-override helpers (UserGetLabelDsc,
' UserGetFormattedValue) and only fall back to XperiosLanguage or String.Format when those return
' False. Visibility getters ask UserCodeCheckVisibility first, and on Notspecified most of them
' apply a default rule that combines ViewMode with whether the value getter returns an empty
' value. No state is cached, so each getter recomputes from DiaryID_DiaryLK and ViewMode on every
' read, and no call order is required.
#Region "Imports"

Imports System.Threading.Thread
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Logging
#End Region

Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Only an explicit Hide, or an enum value outside the three listed, hides this entry.
    ''' Notspecified shows it, so unlike the value-dependent _Visible getters further down it
    ''' ignores ViewMode and tests no field value.
    ''' </summary>
    Public ReadOnly Property DiaryID_Reminder_Visible As Boolean
        Get
            Dim result As Boolean
            ' The key passed is the property name without its _Visible suffix, and that convention
            ' holds for every visibility getter here. Hide and Show are final answers, while
            ' Notspecified hands the decision to the getter's own default rule.
            Select Case UserCodeCheckVisibility("DiaryID_Reminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                ' Any CheckVisibilityEnum member not named above lands here and hides the entry,
                ' so adding a new enum member hides every field until these Select blocks handle
                ' it.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Copies the reminder lead time from the linked diary. In design mode it returns 1, so the
    ''' designer has a non-zero sample. With no linked diary it returns 0, which the _Visible getter
    ''' below reads as empty. The attribute records the tblDiary column this value maps to.
    ''' </summary>
    <VSEditor("tblDiary", "ReminderMinutesBeforeStart")>
    Public ReadOnly Property DiaryID_ReminderMinutesBeforeStart As Integer
        Get
            Dim result As Integer
            ' The design-mode test comes before any lookup, so no diary lookup is attempted inside
            ' the designer.
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                ' DiaryID_DiaryLK is read once into a local, so the Nothing test and the field
                ' read act on the same object even if the property produces a new instance on each
                ' call.
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = 0
                Else
                    result = diaryLK.ReminderMinutesBeforeStart
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the caption: a user-supplied description if UserGetLabelDsc provides one, otherwise
    ''' the language string for key "ReminderMinutesBeforeStart", with the English text as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property DiaryID_ReminderMinutesBeforeStart_Label As String
        Get
            Dim result As String = ""
            ' A True return keeps result exactly as the call left it, which is still "" unless the
            ' call filled it in. Only a False return triggers the language lookup.
            If Not UserGetLabelDsc("DiaryID_ReminderMinutesBeforeStart", result) Then
                result = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default rule on Notspecified: when ViewMode is 0, the entry shows only if the minute value
    ''' is non-zero; for any other ViewMode it always shows. For example, with no linked diary the
    ''' value is 0, so the entry is hidden under ViewMode 0 and shown under ViewMode 1.
    ''' </summary>
    Public ReadOnly Property DiaryID_ReminderMinutesBeforeStart_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_ReminderMinutesBeforeStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' This re-reads DiaryID_ReminderMinutesBeforeStart, which fetches
                        ' DiaryID_DiaryLK again. A diary whose reminder is really 0 minutes is
                        ' therefore hidden exactly like a missing diary.
                        If DiaryID_ReminderMinutesBeforeStart = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's RegisterKey as a nullable Guid. With no linked diary it returns Nothing
    ''' rather than a default Guid, so HasValue is the only test for absence.
    ''' </summary>
    <VSEditor("tblDiary", "RegisterKey")>
    Public ReadOnly Property DiaryID_RegisterKey As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' The design-mode Guid is parsed from a constant string purely so the value has
                ' HasValue True, which makes design-time visibility show the field.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = Nothing
                Else
                    result = diaryLK.RegisterKey
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "RegisterKey" when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property DiaryID_RegisterKey_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_RegisterKey", result) Then
                result = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The Notspecified default depends on HasValue rather than on a zero comparison, because this
    ''' field is a nullable Guid.
    ''' </summary>
    Public ReadOnly Property DiaryID_RegisterKey_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Any Guid counts as present, including the design-mode sample. Only
                        ' Nothing, whether from a missing diary or an unset field, hides the entry
                        ' under ViewMode 0.
                        If Not DiaryID_RegisterKey.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Passes through the diary's Assessment Guid unchanged, including Nothing when the diary
    ''' itself has no value set.
    ''' </summary>
    <VSEditor("tblDiary", "Assessment")>
    Public ReadOnly Property DiaryID_Assessment As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = Nothing
                Else
                    result = diaryLK.Assessment
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The language key and the English default are both "Assessment", so the fallback text matches
    ''' the key.
    ''' </summary>
    Public ReadOnly Property DiaryID_Assessment_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_Assessment", result) Then
                result = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same nullable-Guid rule as RegisterKey: under ViewMode 0 it is hidden only when
    ''' DiaryID_Assessment has no value.
    ''' </summary>
    Public ReadOnly Property DiaryID_Assessment_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_Assessment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Calling DiaryID_Assessment again repeats the design-mode check and the
                        ' diary lookup rather than reusing an earlier result.
                        If Not DiaryID_Assessment.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's teaching group text. The attribute also carries MaxLength 20 for
    ''' tblDiary.TeachingGroup. Design mode returns a placeholder string, and a missing diary
    ''' returns Nothing rather than "".
    ''' </summary>
    <VSEditor("tblDiary", "TeachingGroup", MaxLength:=20)>
    Public ReadOnly Property DiaryID_TeachingGroup As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(TeachingGroup Value)"
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    ' Returning Nothing is still treated as empty by the _Visible check below,
                    ' because VB's = string comparison treats Nothing as equal to "".
                    result = Nothing
                Else
                    result = diaryLK.TeachingGroup
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "TeachingGroup" with the default "Teaching Group".
    ''' </summary>
    Public ReadOnly Property DiaryID_TeachingGroup_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_TeachingGroup", result) Then
                result = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiaryID_TeachingGroup_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_TeachingGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Both a missing diary (Nothing) and an empty group string hide the entry
                        ' under ViewMode 0. A group consisting only of spaces is not equal to ""
                        ' and so shows.
                        If DiaryID_TeachingGroup = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's Cost as a Decimal, with 0D when no diary is linked and 1D in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblDiary", "Cost")>
    Public ReadOnly Property DiaryID_Cost As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = 0D
                Else
                    result = diaryLK.Cost
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Text for display: a user-supplied format wins, otherwise "{0:c}" renders the value as
    ''' currency in the current thread culture. For example, 12.5 becomes "£12.50" under en-GB, and
    ''' a missing diary shows as zero currency rather than blank.
    ''' </summary>
    Public ReadOnly Property DiaryID_Cost_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DiaryID_Cost", result) Then
                result = String.Format("{0:c}", DiaryID_Cost)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "Cost".
    ''' </summary>
    Public ReadOnly Property DiaryID_Cost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_Cost", result) Then
                result = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiaryID_Cost_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Decimal equality ignores scale, so 0.00 equals 0D: a zero-cost diary is
                        ' hidden under ViewMode 0 exactly as if no diary were linked.
                        If DiaryID_Cost = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's one-character payment code (the attribute gives MaxLength 1). Design
    ''' mode returns "A", and a missing diary returns Nothing.
    ''' </summary>
    <VSEditor("tblDiary", "PaymentType", MaxLength:=1)>
    Public ReadOnly Property DiaryID_PaymentType As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "A"
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = Nothing
                Else
                    result = diaryLK.PaymentType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Maps the payment code to fixed English text ("A" to "Adhoc Payment", "C" to "Contract", "N"
    ''' to "None") without passing through XperiosLanguage, so, unlike the captions, this text is
    ''' not looked up by language. Nothing and any other code give "".
    ''' </summary>
    Public ReadOnly Property DiaryID_PaymentType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DiaryID_PaymentType", result) Then
                ' The explicit Nothing branch yields the same "" that Case Else would, because
                ' Nothing matches none of the listed codes.
                If DiaryID_PaymentType Is Nothing Then
                    result = ""
                Else
                    ' Select Case evaluates DiaryID_PaymentType once more, so the diary is looked
                    ' up a second time here.
                    Select Case DiaryID_PaymentType
                        Case "A"
                            result = "Adhoc Payment"
                        Case "C"
                            result = "Contract"
                        Case "N"
                            result = "None"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "PaymentType".
    ''' </summary>
    Public ReadOnly Property DiaryID_PaymentType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_PaymentType", result) Then
                result = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified with ViewMode 0, visibility tests the raw code rather than the formatted
    ''' text. An unmapped code such as "X" therefore shows the entry even though
    ''' DiaryID_PaymentType_Formatted is "".
    ''' </summary>
    Public ReadOnly Property DiaryID_PaymentType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_PaymentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing from a missing diary compares equal to "" here, so it hides the
                        ' entry just as an empty code does.
                        If DiaryID_PaymentType = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "A" (Adhoc Payment) choice depends only on UserCodeCheckVisibility.
    ''' Notspecified shows it whatever the current code is and whatever ViewMode is.
    ''' </summary>
    Public ReadOnly Property DiaryID_PaymentType_AdhocPayment_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_PaymentType_AdhocPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "C" (Contract) choice, decided the same way as the adhoc choice, with no
    ''' dependence on the stored code.
    ''' </summary>
    Public ReadOnly Property DiaryID_PaymentType_Contract_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_PaymentType_Contract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "N" (None) choice. The key DiaryID_PaymentType_None follows the same
    ''' suffix convention as the other two choices.
    ''' </summary>
    Public ReadOnly Property DiaryID_PaymentType_None_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_PaymentType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's TeacherContract Guid, or Nothing when no diary is linked.
    ''' </summary>
    <VSEditor("tblDiary", "TeacherContract")>
    Public ReadOnly Property DiaryID_TeacherContract As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = Nothing
                Else
                    result = diaryLK.TeacherContract
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "TeacherContract" with the default "Teacher
    ''' Contract".
    ''' </summary>
    Public ReadOnly Property DiaryID_TeacherContract_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_TeacherContract", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under ViewMode 0 the contract entry is hidden only when DiaryID_TeacherContract has no
    ''' value. It does not consult the payment code, so it can show even when the code is "A".
    ''' </summary>
    Public ReadOnly Property DiaryID_TeacherContract_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not DiaryID_TeacherContract.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's AdhocPayment amount as a Decimal, with 0D when no diary is linked.
    ''' </summary>
    <VSEditor("tblDiary", "AdhocPayment")>
    Public ReadOnly Property DiaryID_AdhocPayment As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = 0D
                Else
                    result = diaryLK.AdhocPayment
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same currency fallback as Cost. For example, 40 renders as "$40.00" under en-US
    ''' when no user format is supplied.
    ''' </summary>
    Public ReadOnly Property DiaryID_AdhocPayment_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DiaryID_AdhocPayment", result) Then
                result = String.Format("{0:c}", DiaryID_AdhocPayment)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "AdhocPayment".
    ''' </summary>
    Public ReadOnly Property DiaryID_AdhocPayment_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_AdhocPayment", result) Then
                result = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under ViewMode 0 the amount is shown only when it is non-zero. The payment code is not
    ''' consulted, so a code of "C" with a stored amount still shows it.
    ''' </summary>
    Public ReadOnly Property DiaryID_AdhocPayment_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_AdhocPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If DiaryID_AdhocPayment = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's TravelDistance as a Single, with 0.0F when no diary is linked.
    ''' </summary>
    <VSEditor("tblDiary", "TravelDistance")>
    Public ReadOnly Property DiaryID_TravelDistance As Single
        Get
            Dim result As Single
            If Bootstrapper.IsDesignMode Then
                result = 1.0F
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = 0.0F
                Else
                    result = diaryLK.TravelDistance
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The fallback "{0}" uses the general format of the current thread culture, so 12.5 appears as
    ''' "12.5" or "12,5" depending on that culture's decimal separator.
    ''' </summary>
    Public ReadOnly Property DiaryID_TravelDistance_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DiaryID_TravelDistance", result) Then
                result = String.Format("{0}", DiaryID_TravelDistance)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "TravelDistance".
    ''' </summary>
    Public ReadOnly Property DiaryID_TravelDistance_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_TravelDistance", result) Then
                result = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiaryID_TravelDistance_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_TravelDistance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' This is an exact floating-point comparison: only a value of exactly zero
                        ' hides the entry under ViewMode 0, and any tiny non-zero distance shows
                        ' it.
                        If DiaryID_TravelDistance = 0.0F Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's TravelAllowance as an Integer, with 0 when no diary is linked.
    ''' </summary>
    <VSEditor("tblDiary", "TravelAllowance")>
    Public ReadOnly Property DiaryID_TravelAllowance As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = 0
                Else
                    result = diaryLK.TravelAllowance
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "TravelAllowance".
    ''' </summary>
    Public ReadOnly Property DiaryID_TravelAllowance_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_TravelAllowance", result) Then
                result = XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiaryID_TravelAllowance_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_TravelAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A zero allowance and a missing diary both produce 0 here, so both hide
                        ' the entry under ViewMode 0.
                        If DiaryID_TravelAllowance = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's BreakAllowance as an Integer, with 0 when no diary is linked and 1 in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblDiary", "BreakAllowance")>
    Public ReadOnly Property DiaryID_BreakAllowance As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = 0
                Else
                    result = diaryLK.BreakAllowance
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "BreakAllowance".
    ''' </summary>
    Public ReadOnly Property DiaryID_BreakAllowance_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_BreakAllowance", result) Then
                result = XperiosLanguage.GetLanguageString("BreakAllowance", "Break Allowance")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiaryID_BreakAllowance_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_BreakAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The entry shows when ViewMode is 0 and the allowance is non-zero,
                        ' including negative values.
                        If DiaryID_BreakAllowance = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's LastNotification as a nullable Date, or Nothing when no diary is linked.
    ''' The design-mode sample is produced by CDate from fixed text, so it is parsed with the
    ''' current culture's date rules.
    ''' </summary>
    <VSEditor("tblDiary", "LastNotification")>
    Public ReadOnly Property DiaryID_LastNotification As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = Nothing
                Else
                    result = diaryLK.LastNotification
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Formatted text is produced only when a date exists. With no value and no user format, result
    ''' stays "".
    ''' </summary>
    Public ReadOnly Property DiaryID_LastNotification_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DiaryID_LastNotification", result) Then
                If DiaryID_LastNotification.HasValue Then
                    ' Uses CurrentUICulture, not the CurrentCulture that the currency and number
                    ' fallbacks use, so the abbreviated month name in dd-MMM-yy follows the UI
                    ' language. A Nullable that has a value boxes to its underlying Date, so the
                    ' custom pattern applies.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DiaryID_LastNotification)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "LastNotification".
    ''' </summary>
    Public ReadOnly Property DiaryID_LastNotification_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_LastNotification", result) Then
                result = XperiosLanguage.GetLanguageString("LastNotification", "Last Notification")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiaryID_LastNotification_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_LastNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Under ViewMode 0, a diary that was never notified and a missing diary
                        ' are hidden in the same way.
                        If Not DiaryID_LastNotification.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's SchoolID Guid, or Nothing when no diary is linked.
    ''' </summary>
    <VSEditor("tblDiary", "SchoolID")>
    Public ReadOnly Property DiaryID_SchoolID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = Nothing
                Else
                    result = diaryLK.SchoolID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "SchoolID" with the default "School ID".
    ''' </summary>
    Public ReadOnly Property DiaryID_SchoolID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_SchoolID", result) Then
                result = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiaryID_SchoolID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Under ViewMode 0 the entry is hidden only when SchoolID has no value.
                        If Not DiaryID_SchoolID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's CentreID Guid, or Nothing when no diary is linked.
    ''' </summary>
    <VSEditor("tblDiary", "CentreID")>
    Public ReadOnly Property DiaryID_CentreID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = Nothing
                Else
                    result = diaryLK.CentreID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "CentreID" with the default "Centre ID".
    ''' </summary>
    Public ReadOnly Property DiaryID_CentreID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_CentreID", result) Then
                result = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiaryID_CentreID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The rule is identical to the SchoolID one and evaluated independently,
                        ' so either ID can show while the other is hidden.
                        If Not DiaryID_CentreID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's TeacherID Guid, or Nothing when no diary is linked.
    ''' </summary>
    <VSEditor("tblDiary", "TeacherID")>
    Public ReadOnly Property DiaryID_TeacherID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = Nothing
                Else
                    result = diaryLK.TeacherID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "TeacherID".
    ''' </summary>
    Public ReadOnly Property DiaryID_TeacherID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_TeacherID", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiaryID_TeacherID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A TeacherID that is present shows the entry under ViewMode 0, and any
                        ' other ViewMode shows it regardless of the value.
                        If Not DiaryID_TeacherID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's TuitionApplicant Guid, or Nothing when no diary is linked.
    ''' </summary>
    <VSEditor("tblDiary", "TuitionApplicant")>
    Public ReadOnly Property DiaryID_TuitionApplicant As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = Nothing
                Else
                    result = diaryLK.TuitionApplicant
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "TuitionApplicant" with the default "Tuition
    ''' Applicant".
    ''' </summary>
    Public ReadOnly Property DiaryID_TuitionApplicant_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_TuitionApplicant", result) Then
                result = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiaryID_TuitionApplicant_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The entry is hidden under ViewMode 0 only when TuitionApplicant has no
                        ' value, following the nullable-Guid rule used above.
                        If Not DiaryID_TuitionApplicant.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's GroupMemberID Guid, or Nothing when no diary is linked.
    ''' </summary>
    <VSEditor("tblDiary", "GroupMemberID")>
    Public ReadOnly Property DiaryID_GroupMemberID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = Nothing
                Else
                    result = diaryLK.GroupMemberID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "GroupMemberID" with the default "Group Member ID".
    ''' </summary>
    Public ReadOnly Property DiaryID_GroupMemberID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiaryID_GroupMemberID", result) Then
                result = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiaryID_GroupMemberID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiaryID_GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Under ViewMode 0 the entry is shown only when GroupMemberID has a value.
                        If Not DiaryID_GroupMemberID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the diary's EventDelegate Guid, or Nothing when no diary is linked, following the
    ''' same design-mode and missing-diary branches as the other Guid getters.
    ''' </summary>
    <VSEditor("tblDiary", "EventDelegate")>
    Public ReadOnly Property DiaryID_EventDelegate As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim diaryLK As LKDiaryViewModel = DiaryID_DiaryLK
                If diaryLK Is Nothing Then
                    result = Nothing
                Else
                    result = diaryLK.EventDelegate
                End If
            End If
            Return result
        End Get
    End Property

End Class
