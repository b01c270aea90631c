' Exposes fields of the linked service type record, reached through ServiceType_ServiceTypeLK, as
' read-only view-model properties. Each field comes as a group of getters: the value itself, a
' _Label text, a _Visible flag, and for the two coded fields a _Formatted display string. Value
' getters return fixed placeholders in design mode. At run time they read the linked record, and
' when no record is linked they fall back to the type's default. Label, formatted and visibility
' getters each ask a user hook first (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and apply their own default rule only when that hook gives no answer.
' Visibility defaults depend on ViewMode only for the text, Guid, code and reminder-period fields.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Partial Class DLAdjustmentViewModel

#Region "Link Code"
#Region "Decision Letter Link Code"

    ''' <summary>
    ''' Reads the SendWithdrawalAndTransferToTeacherEmail flag from the linked service type. The
    ''' VSEditor attribute pairs the property with the tblServiceType column of the same name. There
    ''' is no setter, so this view model only reads the flag.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            ' No data is loaded in design mode, so a placeholder is returned. Return Nothing in a
            ' Boolean property gives False, so the designer shows the flag as cleared.
            If IsDesignMode Then
                Return Nothing
            Else
                ' When no service type is linked the flag reads as False instead of failing on the
                ' member access on the next line.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return Me.ServiceType_ServiceTypeLK.SendWithdrawalAndTransferToTeacherEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label text is looked up in a fixed order. The UserGetLabelDsc hook is tried first with the
    ''' full property key. Only when the hook returns False is the translated text fetched, with the
    ''' English wording passed as the default.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim retVal As String = ""
            ' The two keys differ. The hook receives the "ServiceType_" prefixed name, while the
            ' language lookup uses the bare column name, so overrides and translations are stored
            ' under different keys.
            If Not UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", retVal) Then retVal = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright. Only Notspecified reaches this property's own default rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this Boolean field the default rule shows the field in every view mode,
                    ' including when the flag is False. A cleared flag therefore still appears on
                    ' a record loaded from the database.
                    Dim dataMode = Me.ViewMode
                    Return True
            End Select
            ' Reached only when the hook returns an enum value other than the three handled above.
            ' In that case the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the flag above, for SendResourceAssignedEmail: a design-mode placeholder,
    ''' False when no service type is linked, otherwise the linked record's value.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If IsDesignMode Then
                Return Nothing
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return Me.ServiceType_ServiceTypeLK.SendResourceAssignedEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook when it supplies one. Otherwise it is the language string
    ''' stored under "SendResourceAssignedEmail".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", retVal) Then retVal = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from the hook overrides. With Notspecified the field is shown in
    ''' every view mode, whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The type is Nullable(Of Guid), so a missing link gives Nothing rather than a default Guid.
    ''' This lets the visibility rule below tell "no value" apart from a set value.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Nullable(Of Guid)
        Get
            If IsDesignMode Then
                ' Design mode returns a fixed parsed Guid, so the designer sees a non-null value.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returning Nothing here, not an empty Guid, is what allows
                ' ServiceType_ResourceServiceType_Visible to hide the field when nothing is
                ' linked.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.ResourceServiceType
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_ResourceServiceType", retVal) Then retVal = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean fields, this default rule depends on the view mode. In ViewFromDB the
    ''' field is hidden when it has no value. In any other mode it is shown whether or not a value
    ''' exists.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    If dataMode = TortenixCoreEnums.EntityViewModeEnum.ViewFromDB Then
                        ' Example: in ViewFromDB with no linked service type,
                        ' ServiceType_ResourceServiceType is Nothing, so the result is False. In
                        ' the same mode with a Guid present, the result is True.
                        If ServiceType_ResourceServiceType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A long text field; MaxLength:=4000 in the attribute records the column's length. In design
    ''' mode the getter returns a bracketed placeholder naming the field, so layouts show which text
    ''' goes where.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            If IsDesignMode Then
                Return "(AssignmentInfo Value)"
            Else
                ' Returns Nothing rather than "" when no service type is linked. The visibility
                ' test below treats both the same way.
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.AssignmentInfo
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_AssignmentInfo", retVal) Then retVal = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The field is hidden only in one case: the hook gives no answer, the view mode is ViewFromDB
    ''' and the text is empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    If dataMode = TortenixCoreEnums.EntityViewModeEnum.ViewFromDB Then
                        ' VB's string = operator treats Nothing as equal to "". So a missing
                        ' service type, a Nothing value and an empty AssignmentInfo all hide the
                        ' field. Replacing this test with Is Nothing or String.Equals would let
                        ' empty text show.
                        If ServiceType_AssignmentInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' ApplicationText follows the same shape as AssignmentInfo: a 4000-character column, a
    ''' bracketed design-mode placeholder, and Nothing when no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            If IsDesignMode Then
                Return "(ApplicationText Value)"
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.ApplicationText
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim retVal As String = ""
            ' The hook override is looked up under "ServiceType_ApplicationText". The translated
            ' fallback is looked up under "ApplicationText".
            If Not UserGetLabelDsc("ServiceType_ApplicationText", retVal) Then retVal = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Example: in ViewFromDB, an ApplicationText of "" or Nothing gives False and any non-empty
    ''' text gives True. In any other view mode the result is True regardless of the text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    If dataMode = TortenixCoreEnums.EntityViewModeEnum.ViewFromDB Then
                        If ServiceType_ApplicationText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' AcceptedText is read from the linked service type in the same way as the other long texts.
    ''' Its empty-or-missing case only matters for visibility in ViewFromDB.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If IsDesignMode Then
                Return "(AcceptedText Value)"
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.AcceptedText
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_AcceptedText", retVal) Then retVal = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from the hook overrides. Otherwise the field is hidden only when a
    ''' database-loaded view has no AcceptedText.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    If dataMode = TortenixCoreEnums.EntityViewModeEnum.ViewFromDB Then
                        ' Nothing and "" compare equal here, so an unlinked service type hides the
                        ' field just as empty text does.
                        If ServiceType_AcceptedText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Returns OfferAcceptanceInfo from the linked record, with a design-mode placeholder and
    ''' Nothing when no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            If IsDesignMode Then
                Return "(OfferAcceptanceInfo Value)"
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.OfferAcceptanceInfo
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", retVal) Then retVal = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The same default rule as the other long texts: always shown outside ViewFromDB, and shown in
    ''' ViewFromDB only when OfferAcceptanceInfo is non-empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    If dataMode = TortenixCoreEnums.EntityViewModeEnum.ViewFromDB Then
                        If ServiceType_OfferAcceptanceInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' WithdrawalEmailText from the linked service type, with MaxLength 4000 in the attribute and
    ''' Nothing when no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            If IsDesignMode Then
                Return "(WithdrawalEmailText Value)"
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.WithdrawalEmailText
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_WithdrawalEmailText", retVal) Then retVal = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from the hook overrides. With Notspecified the field is hidden only
    ''' for database-loaded views whose WithdrawalEmailText is empty or missing.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    If dataMode = TortenixCoreEnums.EntityViewModeEnum.ViewFromDB Then
                        If ServiceType_WithdrawalEmailText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The DirectPurchase flag. In design mode it yields False (Nothing converted to Boolean). With
    ''' no linked service type it also yields False.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If IsDesignMode Then
                Return Nothing
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return Me.ServiceType_ServiceTypeLK.DirectPurchase
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_DirectPurchase", retVal) Then retVal = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' With no hook answer this field is always shown, so a False DirectPurchase is still displayed
    ''' in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The UseOfferProcess flag follows the same value rules as the other Boolean fields: False in
    ''' design mode, False when unlinked, otherwise the record's value.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            If IsDesignMode Then
                Return Nothing
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return Me.ServiceType_ServiceTypeLK.UseOfferProcess
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_UseOfferProcess", retVal) Then retVal = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Only the hook can hide this field. The default rule shows it regardless of value or view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The ProgressSchedules flag, read from the linked service type, or False when none is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If IsDesignMode Then
                Return Nothing
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return Me.ServiceType_ServiceTypeLK.ProgressSchedules
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressSchedules", retVal) Then retVal = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from the hook overrides. With Notspecified the field is shown in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The ProgressActivities flag, read from the linked service type, or False when none is
    ''' linked.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            If IsDesignMode Then
                Return Nothing
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return Me.ServiceType_ServiceTypeLK.ProgressActivities
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim retVal As String = ""
            ' The default English text passed here is "Progress Pupils", while both keys keep the
            ' column name. Translations and hook overrides must therefore be keyed by
            ' "ProgressActivities", not by the displayed wording.
            If Not UserGetLabelDsc("ServiceType_ProgressActivities", retVal) Then retVal = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Pupils")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The ProgressActivitiesAutomatically flag, with the usual False for design mode and for a
    ''' missing link.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If IsDesignMode Then
                Return Nothing
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
                Return Me.ServiceType_ServiceTypeLK.ProgressActivitiesAutomatically
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim retVal As String = ""
            ' As with ProgressActivities, the default wording says "Pupils" while the lookup keys
            ' use the column name.
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", retVal) Then retVal = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Pupils Automatically")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' An Integer field. Design mode returns 1 and a missing service type returns 0, so the
    ''' design-time and unlinked cases can be told apart.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            If IsDesignMode Then
                Return 1
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return 0
                Return Me.ServiceType_ServiceTypeLK.ProgressActivitiesReminderPeriod
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", retVal) Then retVal = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Pupils Reminder Period")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The only numeric field whose default visibility depends on its value. In ViewFromDB it is
    ''' hidden when the period is zero; in other modes it is always shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    If dataMode = TortenixCoreEnums.EntityViewModeEnum.ViewFromDB Then
                        ' For an Integer, Nothing is 0, so this test means "period = 0". Example:
                        ' in ViewFromDB, a period of 0 or no linked service type hides the field,
                        ' while a period of 7 shows it.
                        If ServiceType_ProgressActivitiesReminderPeriod = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Byte field that is 0 when no service type is linked. Its visibility rule never checks the
    ''' value, so 0 is displayed in every view mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            If IsDesignMode Then
                Return 1
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return 0
                Return Me.ServiceType_ServiceTypeLK.ProgressActivitiesTimeLimit
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", retVal) Then retVal = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Pupils Time Limit")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            ' Only an explicit Hide from the hook removes this field. Notspecified shows it even
            ' in ViewFromDB with a zero limit.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' StartDateOption is a bit set held in a Byte, decoded by
    ''' ServiceType_StartDateOption_Formatted. The design-mode value 1 sets only the lowest bit, so
    ''' the designer's formatted text is "Start ASAP".
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            If IsDesignMode Then
                Return 1
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return 0
                Return Me.ServiceType_ServiceTypeLK.StartDateOption
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a readable list of the set bits, joined with " And ". Bits are tested in the fixed
    ''' order 1, 2, 4, so the text order does not depend on how the value was stored.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim retVal As String = ""
            ' When the UserGetFormattedValue hook reports True, none of the flag text below is
            ' appended, and retVal is returned as that call left it.
            If Not UserGetFormattedValue("ServiceType_StartDateOption", retVal) Then
                ' Example: 5 (bits 1 and 4) gives "Start ASAP And Start Next Term", and 3 gives
                ' "Start ASAP And Start of Term or Half Term". A value of 0, or one using only
                ' higher bits such as 8, gives "".
                If (ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator is added only when text is already present, so the result
                    ' never starts with " And ".
                    If retVal <> "" Then
                        retVal = retVal & " And "
                    End If
                    retVal = retVal & "Start ASAP"
                End If
                If (ServiceType_StartDateOption And 2) <> 0 Then
                    If retVal <> "" Then
                        retVal = retVal & " And "
                    End If
                    retVal = retVal & "Start of Term or Half Term"
                End If
                If (ServiceType_StartDateOption And 4) <> 0 Then
                    If retVal <> "" Then
                        retVal = retVal & " And "
                    End If
                    retVal = retVal & "Start Next Term"
                End If
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOption", retVal) Then retVal = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The visibility of the field as a whole. Only the hook can hide it; the default rule shows it
    ''' in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility is decided only by the hook. Without an explicit Hide the option is
    ''' shown, independent of the stored bits and of the view mode.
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
    ''' Same rule as the other start-date options: Hide from the hook removes it, and Show or
    ''' Notspecified keeps it.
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
    ''' Visibility of the "StartNextTerm" option. Only an explicit Hide from the hook removes it.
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
    ''' The StartDateOverrun Byte, read from the linked service type. Design mode returns 1 and a
    ''' missing link returns 0.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            If IsDesignMode Then
                Return 1
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return 0
                Return Me.ServiceType_ServiceTypeLK.StartDateOverrun
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOverrun", retVal) Then retVal = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' With no hook answer the field is shown in every view mode, including when its value is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A one-character code column (MaxLength:=1) decoded by
    ''' ServiceType_InvoiceFrequency_Formatted. Design mode returns "T", so the designer displays
    ''' "Termly".
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            If IsDesignMode Then
                Return "T"
            Else
                If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
                Return Me.ServiceType_ServiceTypeLK.InvoiceFrequency
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored code to display text: "T" gives "Termly" and "Y" gives "Yearly". Nothing,
    ''' empty or any other code gives "". A True result from the UserGetFormattedValue hook replaces
    ''' this mapping.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("ServiceType_InvoiceFrequency", retVal) Then
                ' Nothing is handled before the Select Case, so a missing service type goes
                ' straight to an empty string.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    retVal = ""
                Else
                    ' Any code not listed falls to Case Else and shows as blank. For example, "M"
                    ' gives "".
                    Select Case ServiceType_InvoiceFrequency
                        Case "T"
                            retVal = "Termly"
                        Case "Y"
                            retVal = "Yearly"
                        Case Else
                            retVal = ""
                    End Select
                End If
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ServiceType_InvoiceFrequency", retVal) Then retVal = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' This field follows the text-field rule. In ViewFromDB it is shown only when a code is
    ''' present; in other modes it is always shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim dataMode = Me.ViewMode
                    If dataMode = TortenixCoreEnums.EntityViewModeEnum.ViewFromDB Then
                        ' Because Nothing equals "" under VB string comparison, a missing service
                        ' type hides the field in ViewFromDB just as an empty code does.
                        If ServiceType_InvoiceFrequency = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Termly choice is decided only by the hook. It does not depend on the
    ''' stored code, so it stays shown while the current code is "Y".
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
    ''' Visibility of the Yearly choice is independent of the stored code. Only an explicit Hide
    ''' from the hook removes it.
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

#End Region


#End Region

End Class
