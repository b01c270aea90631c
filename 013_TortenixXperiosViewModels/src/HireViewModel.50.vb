' Exposes read-only, display-ready values of the service type linked to a hire record, so a view
' can bind to each field's value, caption and visibility. Each field follows one pattern. A value
' property reads ServiceType_ServiceTypeLK, or gives a fixed sample in design mode. A _Label
' property tries UserGetLabelDsc before the language lookup. A _Visible property asks
' UserCodeCheckVisibility and, in the User case, may hide an empty field when ViewMode is View.
' Nothing is cached, so every getter re-reads the linked service type each time it is called.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Each property group mirrors one column of the object returned by ServiceType_ServiceTypeLK; no
''' backing fields exist, so whatever that lookup returns at call time decides every value, label
''' and visibility below.
''' </summary>
Public Class HireViewModel
    Inherits PupilActivityViewModel


#Region "Group - ServiceType - MultiActivityDiscount"

    ''' <summary>
    ''' Visibility of the percentage choice of the discount type: only an explicit Hide from
    ''' UserCodeCheckVisibility gives False, while Show, User and any other result all give True,
    ''' because this option has no stored value of its own to test for emptiness.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            ' The string passed here is the key a visibility hook sees, so it must stay in step
            ' with any hook that targets this field.
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    Return True
            End Select
            ' Reached only for an enum result not matched above, which defaults the field to
            ' visible.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the percentage option: Hide alone removes it, and the User case does not look
    ''' at ViewMode or any value.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    Return True
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Discount value of the linked service type; the attribute carries the table and column names
    ''' used by the editor.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            ' Design mode skips the lookup and returns 1, a non-zero sample, so the View-mode zero
            ' test in the matching _Visible property does not hide the field in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            ' With no linked service type, Nothing converts to the Single default 0, so a missing
            ' service type and a stored 0 give the same result to every caller.
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.MultiActivityDiscountValue
        End Get
    End Property


    ''' <summary>
    ''' Text form of the discount value for display.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            ' Returns the Formatted Decimal Value of the field 'tblServiceType.MultiActivityDiscountValue'
            Dim label As String = ""
            ' A True result means the hook filled label through the ByRef argument, and that text
            ' is used unchanged.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", label) Then Return label
            ' Fallback uses String.Format with the current culture and no fixed decimals, e.g.
            ' 12.5 gives "12.5", or "12,5" under a culture with a decimal comma, and 10 gives
            ' "10".
            Return String.Format("{0}", ServiceType_MultiActivityDiscountValue)
        End Get
    End Property


    ''' <summary>
    ''' Caption for the discount value.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.MultiActivityDiscountValue
            Dim Label As String = ""
            ' UserGetLabelDsc may supply an override through the ByRef Label; on False the
            ' language lookup gets the column name as key and the spaced English text as default.
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the discount value is shown, with an emptiness rule only in the User case.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    ' Only View mode hides empty values; in any other ViewMode a zero stays
                    ' visible.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Exact compare with 0: a stored 0, or the 0 that stands for no linked
                        ' service type, hides the field, while 0.5 is shown.
                        If ServiceType_MultiActivityDiscountValue = 0 Then Return False
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Adult discount of the linked service type, read the same way as the discount value, with the
    ''' same design-mode sample of 1.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            ' No linked service type yields 0 here too, which the View-mode check below treats as
            ' empty.
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.MultiActivityAdultDiscount
        End Get
    End Property


    ''' <summary>
    ''' Display text for the adult discount.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            ' Returns the Formatted Decimal Value of the field 'tblServiceType.MultiActivityAdultDiscount'
            Dim label As String = ""
            ' Hook text wins when UserGetFormattedValue returns True.
            If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", label) Then Return label
            ' Plain culture-dependent formatting, e.g. 7.25 becomes "7.25" or "7,25" depending on
            ' the current culture.
            Return String.Format("{0}", ServiceType_MultiActivityAdultDiscount)
        End Get
    End Property


    ''' <summary>
    ''' Caption for the adult discount, with the same override-then-language fallback as the other
    ''' labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.MultiActivityAdultDiscount
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the adult discount field.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a 0 adult discount, stored or caused by no linked service
                        ' type, hides the field; any non-zero value such as 5 shows it.
                        If ServiceType_MultiActivityAdultDiscount = 0 Then Return False
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Maximum number for the multi-activity discount, as an Integer from the linked service type;
    ''' design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            ' Nothing becomes Integer 0 when no service type is linked.
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.MultiActivityDiscountMaxNo
        End Get
    End Property


    ''' <summary>
    ''' Caption for the maximum number; this field has no _Formatted property.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.MultiActivityDiscountMaxNo
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the maximum-number field.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A MaxNo of 0 hides the field in View mode, so a stored 0 and a missing
                        ' service type look the same; 1 or more is shown.
                        If ServiceType_MultiActivityDiscountMaxNo = 0 Then Return False
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property

#End Region


#Region "Group - ServiceType - Emails"


    ''' <summary>
    ''' Flag from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            ' Design mode returns False instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            ' Nothing converts to the Boolean default False, so a missing service type reads the
            ' same as a stored False.
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.SendWithdrawalEmail
        End Get
    End Property


    ''' <summary>
    ''' Caption for the withdrawal email flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.SendWithdrawalEmail
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the withdrawal email flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    ' A Boolean flag has no empty state to test, so the User case yields True
                    ' whatever ViewMode is.
                    Return True
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Transfer email flag; design mode and a missing service type both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.SendTransferEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the transfer email flag, with the override tried first.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.SendTransferEmail
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_SendTransferEmail", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
        End Get
    End Property

    ''' <summary>
    ''' Only Hide removes this flag; Show, User and unmatched results keep it visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Next lesson email flag, read like the other flags, with False in design mode and when
    ''' unlinked.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.SendNextLessonEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the next lesson email flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.SendNextLessonEmail
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the next lesson email flag; the User case does not depend on the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag for the email to the teacher on withdrawal and transfer; False both in design mode and
    ''' without a linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for this teacher email flag; the language key is the bare column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.SendWithdrawalAndTransferToTeacherEmail
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
        End Get
    End Property

    ''' <summary>
    ''' Only an explicit Hide hides this teacher email flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag for the new application email to the teacher; unlinked and design-mode reads both give
    ''' False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.SendNewApplicationToTeacherEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the new application email flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.SendNewApplicationToTeacherEmail
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the new application email flag, shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag for the resource assigned email; False in design mode and when no service type is
    ''' linked.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.SendResourceAssignedEmail
        End Get
    End Property

    ''' <summary>
    ''' Caption for the resource assigned email flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.SendResourceAssignedEmail
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the resource assigned email flag, with the same Hide-only rule as the other
    ''' flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid: unlike the value-typed fields, the Nothing returned here with no linked
    ''' service type stays a real null, which the View-mode check in the matching _Visible property
    ''' depends on.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
            ' Design mode gets a non-null Guid, so the visibility check below treats the field as
            ' filled in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.ResourceServiceType
        End Get
    End Property

    ''' <summary>
    ''' Caption for the resource service type field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.ResourceServiceType
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the resource service type reference.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Is Nothing on a Guid? is true only when it has no value, so in View mode
                        ' only a missing reference hides the field, and any set Guid keeps it
                        ' visible.
                        If ServiceType_ResourceServiceType Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property


#End Region

#Region "Group - ServiceType - HireOptions"

    ''' <summary>
    ''' Free text of up to 4000 characters, per the attribute, read from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' The designer sees a bracketed placeholder naming the column, which is non-empty and
            ' so stays visible.
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            ' A missing service type gives a null String, which the visibility check counts as
            ' empty.
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.AssignmentInfo
        End Get
    End Property


    ''' <summary>
    ''' Caption for the assignment info text.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.AssignmentInfo
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_AssignmentInfo", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the assignment info text.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats Nothing as equal to "", so a null or empty text hides the
                        ' field in View mode, while a text of one space is not equal to "" and is
                        ' shown.
                        If ServiceType_AssignmentInfo = "" Then Return False
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Application text from the linked service type, limited to 4000 characters in the editor.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            ' Placeholder text in design mode, so the field has content in the designer.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.ApplicationText
        End Get
    End Property


    ''' <summary>
    ''' Caption for the application text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.ApplicationText
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_ApplicationText", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the application text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Null and empty text both match "" here, so either hides the field in
                        ' View mode.
                        If ServiceType_ApplicationText = "" Then Return False
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Accepted text from the linked service type, with the same 4000-character limit and design
    ''' placeholder as the other texts.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.AcceptedText
        End Get
    End Property


    ''' <summary>
    ''' Caption for the accepted text.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.AcceptedText
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_AcceptedText", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the accepted text.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, hidden when the text is Nothing or "", including when no
                        ' service type is linked.
                        If ServiceType_AcceptedText = "" Then Return False
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Offer acceptance info text, read like the other texts, with a null result when unlinked.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.OfferAcceptanceInfo
        End Get
    End Property


    ''' <summary>
    ''' Caption for the offer acceptance info.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.OfferAcceptanceInfo
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the offer acceptance info.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The View-mode emptiness test counts a null text as "" under VB string
                        ' comparison.
                        If ServiceType_OfferAcceptanceInfo = "" Then Return False
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Withdrawal email text, up to 4000 characters, from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.WithdrawalEmailText
        End Get
    End Property


    ''' <summary>
    ''' Caption for the withdrawal email text.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.WithdrawalEmailText
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalEmailText", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the withdrawal email text.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or null text hides it only in View mode; other modes still show
                        ' the field.
                        If ServiceType_WithdrawalEmailText = "" Then Return False
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Withdrawal request text from the linked service type, with a bracketed placeholder in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.WithdrawalRequestText
        End Get
    End Property


    ''' <summary>
    ''' Caption for the withdrawal request text.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.WithdrawalRequestText
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the withdrawal request text.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A text with any character, even whitespace, is not equal to "" and keeps
                        ' the field visible in View mode.
                        If ServiceType_WithdrawalRequestText = "" Then Return False
                    End If
                    Return True
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Direct purchase flag; both design mode and a missing service type give False.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim activeObj = ServiceType_ServiceTypeLK 'tblServiceType
            If activeObj Is Nothing Then Return Nothing Else Return activeObj.DirectPurchase
        End Get
    End Property


    ''' <summary>
    ''' Caption for the direct purchase flag, from the label hook or else the language lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            '//Returns the Label/Description of the field tblServiceType.DirectPurchase
            Dim Label As String = ""
            If UserGetLabelDsc("ServiceType_DirectPurchase", Label) Then Return Label
            Return XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
        End Get
    End Property

#End Region

End Class
