' Exposes the fields of a related service-type record to a form as read-only values, each with a
' caption and a visibility flag, and a display text for the two coded fields. Every value getter
' reads through ServiceType_ServiceTypeLK. It returns a fixed placeholder when IsDesignMode is
' set, and a default (Nothing, False or 0) when there is no related record. Captions come from
' UserGetLabelDsc when user code supplies one, and otherwise from XperiosLanguage. Visibility
' first asks UserCodeCheckVisibility, then falls back to a ViewMode rule. Several _Visible getters
' call their value getter, so they depend on the lookup and design-mode state in the same way the
' values do.
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class MessageContentTemplateViewModel


#Region "Properties"

#Region "ServiceType Lookup Field"

    ''' <summary>
    ''' Visibility of the resource-service-type lookup. User code decides first: Hide gives False
    ''' and Show gives True. Only Notspecified reaches the view-mode rule, which hides the lookup in
    ''' Edit when ServiceType_ResourceServiceType is Nothing and shows it in every other mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            ' The key string passed here is the property name without the _Visible suffix. User
            ' code therefore has to use that exact key to override this field.
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode an empty lookup is hidden rather than shown blank.
                            ' Outside Edit the Case Else branch shows it even when no value is
                            ' set.
                            If ServiceType_ResourceServiceType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select
            ' Reached only when UserCodeCheckVisibility returns something other than the three
            ' listed members. An unrecognised result therefore hides the field.
            Return False
        End Get
    End Property

#End Region

#Region "ServiceType Fields"

    ''' <summary>
    ''' The attribute ties the property to the AssignmentInfo column of tblServiceType with a
    ''' MaxLength of 4000. The getter has no setter, so the length is information for whatever reads
    ''' the attribute, not a check made here.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' In design mode a non-empty placeholder is returned, so a designer shows sample text
            ' without a loaded record. Because the placeholder is non-empty, the matching _Visible
            ' getter also shows the field in Edit while designing.
            If IsDesignMode Then
                Return "(AssignmentInfo Value)"
            Else
                ' With no related service type the value is Nothing. Nothing is distinct from an
                ' empty string for callers, but the visibility check below treats the two the
                ' same.
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return Nothing
                Else
                    Return ServiceType_ServiceTypeLK.AssignmentInfo
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup used by every _Label property in this file. UserGetLabelDsc receives ret and
    ''' a key equal to the property name without _Label. When it returns True, ret is used as it
    ''' comes back. Otherwise XperiosLanguage is asked for the string under the column-style key,
    ''' with the readable caption as the second argument.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim ret As String = ""
            ' The order matters: user code is asked first, so a caption supplied there always wins
            ' over the language table.
            If Not UserGetLabelDsc("ServiceType_AssignmentInfo", ret) Then

                ret = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Text-field visibility. After the user-code check, Edit mode hides the field when its text is
    ''' empty, and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Visual Basic's = on strings treats Nothing as equal to "". For
                            ' example, when ServiceType_ServiceTypeLK is Nothing,
                            ' ServiceType_AssignmentInfo returns Nothing, this comparison is True,
                            ' and the field is hidden in Edit.
                            If ServiceType_AssignmentInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Only an unmatched UserCodeCheckVisibility result arrives here, and it hides the
            ' field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' ApplicationText follows the same pattern as AssignmentInfo: the tblServiceType column is
    ''' capped at 4000 by the attribute, a placeholder is used in design mode, and Nothing is
    ''' returned when there is no related record.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            If IsDesignMode Then
                Return "(ApplicationText Value)"
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return Nothing
                Else
                    Return ServiceType_ServiceTypeLK.ApplicationText
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption key and the visibility key are both the property name with the ServiceType_
    ''' prefix, while the language key drops that prefix.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_ApplicationText", ret) Then

                ret = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' As with the other text fields, a missing lookup gives Nothing, which compares equal to "".
    ''' The field is therefore hidden in Edit both when there is no related record and when the
    ''' column is empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            If ServiceType_ApplicationText = "" Then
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
    ''' AcceptedText value read from the related record. The design-mode placeholder and the
    ''' Nothing-on-missing-record behaviour are the same as for the fields above.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If IsDesignMode Then
                Return "(AcceptedText Value)"
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return Nothing
                Else
                    Return ServiceType_ServiceTypeLK.AcceptedText
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption for AcceptedText is resolved with the same override-then-language order as the
    ''' other labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_AcceptedText", ret) Then

                ret = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Edit when AcceptedText is Nothing or empty, and shown in all other modes unless
    ''' user code says otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            If ServiceType_AcceptedText = "" Then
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
    ''' OfferAcceptanceInfo is a free-text column of up to 4000 characters according to the
    ''' attribute. Its value flows from ServiceType_ServiceTypeLK exactly like the other text
    ''' fields.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            If IsDesignMode Then
                Return "(OfferAcceptanceInfo Value)"
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return Nothing
                Else
                    Return ServiceType_ServiceTypeLK.OfferAcceptanceInfo
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption key passed to XperiosLanguage is "OfferAcceptanceInfo". An override from user
    ''' code must use "ServiceType_OfferAcceptanceInfo" instead.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", ret) Then

                ret = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Empty or missing OfferAcceptanceInfo hides the field in Edit. Any non-empty text, including
    ''' the design-mode placeholder, shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            If ServiceType_OfferAcceptanceInfo = "" Then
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
    ''' WithdrawalEmailText value. The attribute caps the column at 4000, design mode returns a
    ''' placeholder, and a missing record gives Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            If IsDesignMode Then
                Return "(WithdrawalEmailText Value)"
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return Nothing
                Else
                    Return ServiceType_ServiceTypeLK.WithdrawalEmailText
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The WithdrawalEmailText caption comes from user code when supplied, and otherwise from the
    ''' language table under "WithdrawalEmailText".
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_WithdrawalEmailText", ret) Then

                ret = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' The same empty-text rule applies in Edit mode. Because Nothing equals "" in this comparison,
    ''' a service type with no withdrawal text keeps the field off the edit form.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            If ServiceType_WithdrawalEmailText = "" Then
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
    ''' Boolean fields return False both in design mode and when there is no related record. A False
    ''' result therefore cannot tell an unset flag from a missing ServiceType_ServiceTypeLK.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return False
                Else
                    Return ServiceType_ServiceTypeLK.DirectPurchase
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The DirectPurchase caption resolves through user code first, then through the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_DirectPurchase", ret) Then

                ret = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no empty state, so the view-mode Select has only Case Else. Once user
    ''' code returns Notspecified the flag is shown in every mode, including Edit with a missing
    ''' record.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' UseOfferProcess flag from the related record, defaulting to False when the record is absent
    ''' or in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return False
                Else
                    Return ServiceType_ServiceTypeLK.UseOfferProcess
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The UseOfferProcess caption resolves through user code first, then through the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_UseOfferProcess", ret) Then

                ret = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Always visible unless user code returns Hide. The value of the flag plays no part here.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressSchedules flag. As with the other Boolean fields, False stands for both an unset
    ''' flag and a missing record.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return False
                Else
                    Return ServiceType_ServiceTypeLK.ProgressSchedules
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The ProgressSchedules caption resolves through user code first, then through the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressSchedules", ret) Then

                ret = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressActivities flag read from the related record, with the usual False defaults.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return False
                Else
                    Return ServiceType_ServiceTypeLK.ProgressActivities
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The language key is "ProgressActivities" while the caption text passed alongside it reads
    ''' "Progress Pupils". Editing one does not change the other, so search by key when renaming.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivities", ret) Then

                ret = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Pupils")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' No value-based rule applies: the flag is shown whenever user code returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressActivitiesAutomatically flag, False when there is no related record or in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return False
                Else
                    Return ServiceType_ServiceTypeLK.ProgressActivitiesAutomatically
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Again the key wording and the caption wording differ: "ProgressActivitiesAutomatically" is
    ''' passed with "Progress Pupils Automatically".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", ret) Then

                ret = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Pupils Automatically")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code overrides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Integer field. Design mode returns 1 and a missing record returns 0. The two defaults differ
    ''' so that the Edit-mode check below can tell them apart.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            If IsDesignMode Then
                Return 1
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return 0
                Else
                    Return ServiceType_ServiceTypeLK.ProgressActivitiesReminderPeriod
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the reminder period, with the same key/caption wording difference as the other
    ''' ProgressActivities fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", ret) Then

                ret = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Pupils Reminder Period")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Numeric visibility uses 0 as the empty value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Examples: with no related record the value is 0, so the field is
                            ' hidden in Edit. In design mode the value is 1, so it is shown. A
                            ' stored period of 0 is also hidden in Edit, just like a missing
                            ' record.
                            If ServiceType_ProgressActivitiesReminderPeriod = 0 Then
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
    ''' Byte field, so stored values range from 0 to 255. The defaults are 1 in design mode and 0
    ''' with no record.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            If IsDesignMode Then
                Return 1
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return 0
                Else
                    Return ServiceType_ServiceTypeLK.ProgressActivitiesTimeLimit
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption is looked up under "ProgressActivitiesTimeLimit" with the "Progress Pupils Time
    ''' Limit" text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", ret) Then

                ret = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Pupils Time Limit")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Unlike the reminder period, this numeric field has no zero check, so a value of 0 is still
    ''' shown in Edit.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Byte holding a set of option bits that ServiceType_StartDateOption_Formatted reads as 1, 2
    ''' and 4. The design-mode value of 1 sets only the first of them.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            If IsDesignMode Then
                Return 1
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return 0
                Else
                    Return ServiceType_ServiceTypeLK.StartDateOption
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the option bits. User code may supply the whole string. Otherwise each set
    ''' bit adds its phrase, in the fixed order 1, 2, 4, joined by " And ".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim ret As String = ""

            'Try and get formatted value from user code, returns false if not implemented
            If Not UserGetFormattedValue("ServiceType_StartDateOption", ret) Then

                ' Each test masks a single bit, so several phrases can appear together. For
                ' example, 5 (binary 101) gives "Start ASAP And Start Next Term", 3 gives "Start
                ' ASAP And Start of Term or Half Term", and 0 gives "".
                If (ServiceType_StartDateOption And 1) > 0 Then
                    ' The separator is added only when ret already holds a phrase, so there is
                    ' never a leading " And ".
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "Start ASAP"
                End If
                If (ServiceType_StartDateOption And 2) > 0 Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "Start of Term or Half Term"
                End If
                ' Bits above 4 have no phrase. A value of 8 therefore formats as "", and 12
                ' formats as "Start Next Term" alone.
                If (ServiceType_StartDateOption And 4) > 0 Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "Start Next Term"
                End If

            End If

            Return ret

        End Get
    End Property
    ''' <summary>
    ''' The StartDateOption caption resolves through user code first, then through the language
    ''' table under "StartDateOption".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOption", ret) Then

                ret = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' The option set is shown in every view mode unless user code hides it, even when no bit is
    ''' set.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility, likely for one choice within the option set. Only user code can hide
    ''' it, and Notspecified returns True directly without consulting ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for another option. The key here ends in "StartNextHalfTerm", so user code must
    ''' match that spelling, not the formatted phrase.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the "StartNextTerm" option key.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' StartDateOverrun is a Byte (0 to 255), with 1 in design mode and 0 when there is no related
    ''' record.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            If IsDesignMode Then
                Return 1
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return 0
                Else
                    Return ServiceType_ServiceTypeLK.StartDateOverrun
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The StartDateOverrun caption resolves through user code first, then through the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOverrun", ret) Then

                ret = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Shown in all modes once user code returns Notspecified. A 0 overrun is not hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Single-character code column, MaxLength 1. Design mode returns "T", so the designer shows
    ''' the Termly text and the field counts as non-empty.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            If IsDesignMode Then
                Return "T"
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return Nothing
                Else
                    Return ServiceType_ServiceTypeLK.InvoiceFrequency
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the invoice-frequency code into display text unless user code supplies its own.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim ret As String = ""

            'Try and get formatted value from user code, returns false if not implemented
            If Not UserGetFormattedValue("ServiceType_InvoiceFrequency", ret) Then

                ' A missing code gives "" before the Select is reached. The explicit check keeps
                ' Nothing out of the code mapping.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    ret = ""
                Else
                    ' "T" maps to "Termly" and "Y" maps to "Yearly". Any other stored code falls
                    ' to Case Else and shows as "" even though the raw value is not empty.
                    Select Case ServiceType_InvoiceFrequency
                        Case "T"
                            ret = "Termly"
                        Case "Y"
                            ret = "Yearly"
                        Case Else
                            ret = ""
                    End Select
                End If
            End If

            Return ret

        End Get
    End Property

    ''' <summary>
    ''' The InvoiceFrequency caption resolves through user code first, then through the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_InvoiceFrequency", ret) Then

                ret = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If

            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Nothing and "" both hide the field in Edit. An unmapped code such as
                            ' "M" keeps it visible even though Formatted returns "" for it.
                            If ServiceType_InvoiceFrequency = "" Then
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
    ''' Visibility of the Termly choice. Only user code can hide it, and Notspecified always shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Yearly choice, with the same rule as Termly.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' AutoSchedule flag from the related record, defaulting to False when the record is absent or
    ''' in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return False
                Else
                    Return ServiceType_ServiceTypeLK.AutoSchedule
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The AutoSchedule caption resolves through user code first, then through the language table.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_AutoSchedule", ret) Then

                ret = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code returns Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressActivitiesDiscountsReApply flag, with the same False defaults as the other Boolean
    ''' fields.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return False
                Else
                    Return ServiceType_ServiceTypeLK.ProgressActivitiesDiscountsReApply
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The language key is "ProgressActivitiesDiscountsReApply" while the caption text is "Progress
    ''' Pupils Discounts Re Apply".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", ret) Then

                ret = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Always shown once user code returns Notspecified, whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' IncludeTimeInOfferEmails flag read from the related record. It returns False in design mode
    ''' and when ServiceType_ServiceTypeLK is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ServiceType_ServiceTypeLK Is Nothing Then
                    Return False
                Else
                    Return ServiceType_ServiceTypeLK.IncludeTimeInOfferEmails
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption for IncludeTimeInOfferEmails follows the override-then-language order used by
    ''' every label here.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", ret) Then

                ret = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If

            Return ret
        End Get
    End Property
#End Region

#End Region


End Class
