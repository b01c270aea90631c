' Exposes fields of the service type record reached through ServiceType_ServiceTypeLK as read-only
' properties for binding, giving each field a value, a display label and a visibility flag, plus a
' readable text built from the start date option bit flags. Each value getter returns a fixed
' value while Bootstrapper.IsDesignMode is set, a type default (False, zero or Nothing) when no
' record is loaded, and otherwise the record's field. Labels first ask UserGetLabelDsc for an
' override and otherwise fall back to a language string. Visibility first asks
' UserCodeCheckVisibility for a Hide or Show override. Without an override, some fields are always
' shown, while others are hidden in AddRecord mode when their value is empty or zero, so those
' checks read the matching value property and, through it, the loaded record.
Imports System.Timers
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class ConsultationEventServiceTypeViewModel

    ''' <summary>
    ''' Without a user override, this field is hidden only when adding a record and its value is
    ''' zero; in any other view mode it is shown. Example: in AddRecord mode a value of 0 gives
    ''' False and 3 gives True, while in every other mode both give True.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            ' The override is looked up by the literal key string, so renaming that string changes
            ' which user rule applies. A Hide or Show answer wins over every default rule below
            ' it.
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        If ServiceType_MultiActivityDiscountMaxNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified, so any further enum value hides the field.
            Return False
        End Get
    End Property


#Region " ServiceType_SendWithdrawalEmail - Send Withdrawal Email "
    ''' <summary>
    ''' The Value For Send Withdrawal Email
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            ' The design-time check comes before any access to ServiceType_ServiceTypeLK, so a
            ' designer preview gets False without needing a loaded record.
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup record reads as False instead of raising an error, so bindings
            ' evaluated before a record is set still get a Boolean.
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.SendWithdrawalEmail
        End Get
    End Property

    ''' <summary>
    ''' The Label for Send Withdrawal Email
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            ' response starts empty and is handed to UserGetLabelDsc; whatever it holds after the
            ' call is returned only when that call reports True.
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", response) = True Then Return response
            ' Without an override, the label comes from the language lookup. That lookup is keyed
            ' by the field name without the ServiceType_ prefix and is given the English caption
            ' as its second argument.
            Return XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Send Withdrawal Email
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            ' The override key keeps the ServiceType_ prefix that the language key above drops;
            ' keep both in step when renaming the field.
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A Boolean flag has no empty state, so without an override this field is shown in
                ' every view mode, including AddRecord, whatever the flag holds.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            ' Falls through here only for a visibility value outside the three handled cases,
            ' which hides the field.
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_SendTransferEmail - Send Transfer Email "

    ''' <summary>
    ''' The Value For Send Transfer Email
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            ' Same guard order as the other value getters: design mode first, then a missing
            ' record, and only then the record's own flag.
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.SendTransferEmail
        End Get
    End Property

    ''' <summary>
    ''' The Label for Send Transfer Email
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim response As String = ""
            ' The label override and the language lookup use different keys, one with the
            ' ServiceType_ prefix and one without, and both must change if the field is renamed.
            If UserGetLabelDsc("ServiceType_SendTransferEmail", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Send Transfer Email
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_SendTransferEmail")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' No empty-value rule applies to this flag, so Notspecified shows it even while a
                ' record is being added.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_SendNextLessonEmail - Send Next Lesson Email "

    ''' <summary>
    ''' The Value For Send Next Lesson Email
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            ' Design mode and a missing record both yield False, so the designer and an unloaded
            ' view look the same for this flag.
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.SendNextLessonEmail
        End Get
    End Property

    ''' <summary>
    ''' The Label for Send Next Lesson Email
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim response As String = ""
            ' An override from UserGetLabelDsc replaces the whole caption, not just part of it,
            ' because the early return skips the language lookup entirely.
            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Send Next Lesson Email
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' As with the other flags, the view mode does not affect the default, so the field
                ' shows whenever no user rule hides it.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_SendWithdrawalAndTransferToTeacherEmail - Send Withdrawal And Transfer To Teacher Email "

    ''' <summary>
    ''' The Value For Send Withdrawal And Transfer To Teacher Email
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            ' Returns False before touching ServiceType_ServiceTypeLK in design mode, so nothing
            ' on the record is read while designing.
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property

    ''' <summary>
    ''' The Label for Send Withdrawal And Transfer To Teacher Email
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim response As String = ""
            ' The override key is the full property-style name; a user label rule must name it
            ' exactly to replace the caption.
            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Send Withdrawal And Transfer To Teacher Email
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Without an override this flag stays visible in AddRecord mode too, unlike the
                ' text and numeric fields, which hide when empty or zero.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_SendResourceAssignedEmail - Send Resource Assigned Email "

    ''' <summary>
    ''' The Value For Send Resource Assigned Email
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            ' A missing record gives False, the same result as a record whose flag is off, so
            ' callers cannot tell the two apart from this property.
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.SendResourceAssignedEmail
        End Get
    End Property

    ''' <summary>
    ''' The Label for Send Resource Assigned Email
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim response As String = ""
            ' UserGetLabelDsc is asked first on every read; the label is not cached, so a changed
            ' override shows up on the next binding refresh.
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Send Resource Assigned Email
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' The default for an unspecified rule is always visible, whatever the view mode.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_ResourceServiceType - Resource Service Type "

    ''' <summary>
    ''' The Value For Resource Service Type
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
            ' The design-time value is a parsed Guid, so HasValue is True and the AddRecord rule
            ' below keeps the field visible in a designer preview.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Return Nothing in a Guid? getter yields a nullable with no value, which the
            ' visibility check below treats as empty.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.ResourceServiceType
        End Get
    End Property

    ''' <summary>
    ''' The Label for Resource Service Type
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Resource Service Type
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_ResourceServiceType")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' For a nullable Guid, emptiness means no value at all. In AddRecord mode,
                        ' a record without ResourceServiceType, or no record at all, hides the
                        ' field; any stored Guid shows it.
                        If Not ServiceType_ResourceServiceType.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside AddRecord the field is shown even when no Guid is set, so an
                        ' edit or view screen still offers it.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_AssignmentInfo - Assignment Info "

    ''' <summary>
    ''' The Value For Assignment Info
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' The design-time text is not empty, so the AddRecord rule keeps this field visible in
            ' a designer preview.
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
            ' Nothing is returned rather than an empty string. The visibility check still treats
            ' it as empty, because VB string equality counts Nothing as equal to "".
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.AssignmentInfo
        End Get
    End Property

    ''' <summary>
    ''' The Label for Assignment Info
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_AssignmentInfo", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Assignment Info
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_AssignmentInfo")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' Example: in AddRecord mode with no record loaded, the getter returns
                        ' Nothing, Nothing = "" is True, and the field is hidden; a value of "x"
                        ' shows it. A string of spaces is not equal to "", so it is shown.
                        If ServiceType_AssignmentInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any mode other than AddRecord the text field is shown even when it is
                        ' empty.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_ApplicationText - Application Text "

    ''' <summary>
    ''' The Value For Application Text
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            ' Design mode returns a non-empty literal, so ApplicationText_Visible reports True in
            ' the designer in every view mode.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.ApplicationText
        End Get
    End Property

    ''' <summary>
    ''' The Label for Application Text
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_ApplicationText", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Application Text
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_ApplicationText")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' The comparison with "" covers both an empty string and Nothing from a
                        ' missing record, so either one hides the field while adding.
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

#End Region


#Region " ServiceType_AcceptedText - Accepted Text "

    ''' <summary>
    ''' The Value For Accepted Text
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            ' A missing record gives Nothing, which the AddRecord rule below treats the same as an
            ' empty AcceptedText.
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.AcceptedText
        End Get
    End Property

    ''' <summary>
    ''' The Label for Accepted Text
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_AcceptedText", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Accepted Text
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_AcceptedText")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' Example: adding a record whose AcceptedText is "" gives False; editing
                        ' the same record gives True, because the emptiness test runs only in
                        ' AddRecord mode.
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

#End Region


#Region " ServiceType_OfferAcceptanceInfo - Offer Acceptance Info "

    ''' <summary>
    ''' The Value For Offer Acceptance Info
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            ' The design-time literal keeps OfferAcceptanceInfo non-empty, so the designer never
            ' hides the field by the empty-value rule.
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.OfferAcceptanceInfo
        End Get
    End Property

    ''' <summary>
    ''' The Label for Offer Acceptance Info
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Offer Acceptance Info
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' Reading ServiceType_OfferAcceptanceInfo here runs the full value getter,
                        ' including the design-mode and missing-record guards, before the
                        ' emptiness test.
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

#End Region


#Region " ServiceType_WithdrawalEmailText - Withdrawal Email Text "

    ''' <summary>
    ''' The Value For Withdrawal Email Text
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            ' Returns Nothing when no record is loaded; callers that concatenate or measure this
            ' text need to allow for Nothing.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.WithdrawalEmailText
        End Get
    End Property

    ''' <summary>
    ''' The Label for Withdrawal Email Text
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalEmailText", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Withdrawal Email Text
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' Hidden only in AddRecord mode with an empty or Nothing value; any other
                        ' combination without an override shows the field.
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

#End Region


#Region " ServiceType_DirectPurchase - Direct Purchase "

    ''' <summary>
    ''' The Value For Direct Purchase
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            ' The flag reads False both in design mode and without a record, matching an unset
            ' flag on a loaded record.
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.DirectPurchase
        End Get
    End Property

    ''' <summary>
    ''' The Label for Direct Purchase
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim response As String = ""
            ' Without an override, the caption comes from the language key DirectPurchase with its
            ' English text as the second argument.
            If UserGetLabelDsc("ServiceType_DirectPurchase", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Direct Purchase
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_DirectPurchase")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Boolean fields take no part in the AddRecord emptiness rule, so an unspecified
                ' rule always shows this one.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_UseOfferProcess - Use Offer Process "

    ''' <summary>
    ''' The Value For Use Offer Process
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            ' The guard order matters: design mode is tested before the record, so a designer gets
            ' False even if a record happens to be set.
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.UseOfferProcess
        End Get
    End Property

    ''' <summary>
    ''' The Label for Use Offer Process
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_UseOfferProcess", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Use Offer Process
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_UseOfferProcess")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default in every view mode; only a Hide override from
                    ' UserCodeCheckVisibility removes it.
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_ProgressSchedules - Progress Schedules "

    ''' <summary>
    ''' The Value For Progress Schedules
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            ' ServiceType_ServiceTypeLK is read on each call rather than stored here, so the value
            ' follows whichever record it currently refers to.
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.ProgressSchedules
        End Get
    End Property

    ''' <summary>
    ''' The Label for Progress Schedules
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_ProgressSchedules", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Progress Schedules
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_ProgressSchedules")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' No view-mode rule applies; only a user override can hide this flag.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_ProgressActivities - Progress Pupils "

    ''' <summary>
    ''' The Value For Progress Pupils
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            ' A missing record yields False, the same as a record with the flag switched off.
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.ProgressActivities
        End Get
    End Property

    ''' <summary>
    ''' The Label for Progress Pupils
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivities", response) = True Then Return response
            ' The language key is ProgressActivities while the English caption reads Progress
            ' Pupils, so searching by caption will not find the key.
            Return XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Pupils")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Progress Pupils
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_ProgressActivities")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Like the other Boolean flags, this is visible by default whether a record is
                ' being added or edited.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_ProgressActivitiesAutomatically - Progress Pupils Automatically "

    ''' <summary>
    ''' The Value For Progress Pupils Automatically
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            ' Design mode and a missing record both return False for this flag.
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.ProgressActivitiesAutomatically
        End Get
    End Property

    ''' <summary>
    ''' The Label for Progress Pupils Automatically
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", response) = True Then Return response
            ' The caption wording differs from the field name here as well: the key is
            ' ProgressActivitiesAutomatically and the English text is Progress Pupils
            ' Automatically.
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Pupils Automatically")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Progress Pupils Automatically
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' An unspecified rule leaves the flag visible in every view mode.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_ProgressActivitiesReminderPeriod - Progress Pupils Reminder Period "

    ''' <summary>
    ''' The Value For Progress Pupils Reminder Period
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            ' Design mode returns 1, a non-zero value, so the AddRecord rule below keeps the field
            ' visible in a designer preview; a missing record gives 0, which hides it while
            ' adding.
            If Bootstrapper.IsDesignMode Then Return 1
            If ServiceType_ServiceTypeLK Is Nothing Then Return 0
            Return ServiceType_ServiceTypeLK.ProgressActivitiesReminderPeriod
        End Get
    End Property

    ''' <summary>
    ''' The Label for Progress Pupils Reminder Period
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Pupils Reminder Period")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Progress Pupils Reminder Period
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' Zero counts as unset. In AddRecord mode a period of 0 hides the field
                        ' and any other value shows it, including a negative Integer, because it
                        ' is not equal to zero.
                        If ServiceType_ProgressActivitiesReminderPeriod = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Once the record exists, the field is shown even when the period is 0.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_ProgressActivitiesTimeLimit - Progress Pupils Time Limit "

    ''' <summary>
    ''' The Value For Progress Pupils Time Limit
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            ' As a Byte, the value stays within 0 to 255. Design mode gives 1 and a missing record
            ' gives 0.
            If Bootstrapper.IsDesignMode Then Return 1
            If ServiceType_ServiceTypeLK Is Nothing Then Return 0
            Return ServiceType_ServiceTypeLK.ProgressActivitiesTimeLimit
        End Get
    End Property

    ''' <summary>
    ''' The Label for Progress Pupils Time Limit
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", response) = True Then Return response
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Pupils Time Limit")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Progress Pupils Time Limit
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Unlike the reminder period, a time limit of zero does not hide this field while
                ' a record is being added, because no value test is made.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region " ServiceType_StartDateOption - Start Date Option "

    ''' <summary>
    ''' The Value For Start Date Option
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' Design mode yields 1, which the formatted text below renders as the first option
            ' alone, "Start ASAP".
            If Bootstrapper.IsDesignMode Then Return 1
            If ServiceType_ServiceTypeLK Is Nothing Then Return 0
            Return ServiceType_ServiceTypeLK.StartDateOption
        End Get
    End Property

    ''' <summary>
    ''' The Formatted Value For Start Date Option
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            ' An override from UserGetFormattedValue replaces the whole built text. Otherwise the
            ' captions are appended to response as it stands after that call.
            Dim response As String = ""
            If UserGetFormattedValue("ServiceType_StartDateOption", response) = True Then Return response
            ' Bits 1, 2 and 4 are tested in that fixed order, and their captions are joined with "
            ' And ". Example: 5 (1 + 4) gives "Start ASAP And Start Next Term", 7 gives all three
            ' captions, and 0 gives an empty string.
            If ((ServiceType_StartDateOption And 1) <> 0) = True Then
                ' The separator is added only when response already holds text, so a single flag
                ' never gets a leading " And ".
                If response <> "" Then
                    response += " And "
                End If
                response += "Start ASAP"
            End If
            If ((ServiceType_StartDateOption And 2) <> 0) = True Then
                If response <> "" Then
                    response += " And "
                End If
                ' The bit 2 caption names term or half term, while its per-option visibility key
                ' further down ends in StartNextHalfTerm; keep the two in mind together when
                ' changing either.
                response += "Start of Term or Half Term"
            End If
            ' Bits above 4 are not tested: 8 alone formats as an empty string, and 12 (8 + 4)
            ' gives only "Start Next Term".
            If ((ServiceType_StartDateOption And 4) <> 0) = True Then
                If response <> "" Then
                    response += " And "
                End If
                response += "Start Next Term"
            End If
            ' The captions built above are literal English text; only the label goes through the
            ' language lookup.
            Return response
        End Get
    End Property

    ''' <summary>
    ''' The Label for Start Date Option
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim response As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOption", response) = True Then Return response
            ' Without an override, the label uses the language key StartDateOption with its
            ' English caption as the second argument.
            Return XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
        End Get
    End Property

    ''' <summary>
    ''' The Setting For Visibility Of Start Date Option
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_StartDateOption")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Field-level visibility ignores the stored flags, so the option group shows by
                ' default even when no bit is set.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#Region " Visibility Options "
    ''' <summary>
    ''' Each start date choice has its own override key, made of the field key plus an option
    ''' suffix, so a user rule can hide one choice while the others stay visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level checks above, the option default does not consider
                    ' ViewMode or which flags are set.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The suffix StartNextHalfTerm is the exact key a user rule must name to hide this option.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without an override this option shows in every view mode.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            ' A Hide override on this key affects only this option's own visibility property; the
            ' formatted text above still lists "Start Next Term" when bit 4 is set.
            Dim userVisibility = UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
            Select Case userVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Only a visibility value outside Hide, Show and Notspecified reaches this line, and
            ' it hides the option.
            Return False
        End Get
    End Property
#End Region
#End Region

End Class
