Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class DLAdjustmentViewModel
    Inherits Tortenix.Xperios.ViewModels.ContactLedgerViewModel

#Region " ServiceType_MultiActivityAdultDiscount "

    ''' <summary>
    ''' Each setting follows one pattern: a value read from the service type lookup, a label, and a
    ''' visibility rule. The label comes from a user-defined description when one exists, otherwise
    ''' from the translated language string with an English fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim ret As String = ""
            ' The user label key carries the ServiceType_ prefix while the language key does not.
            ' Keep both in step when renaming a setting.
            If Not Me.UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            ' An explicit AlwaysHidden or AlwaysVisible setting for this key overrides the
            ' view-mode and value checks below.
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under Default visibility, Update mode shows the field only when it holds a
                    ' non-zero value. Every other view mode shows it regardless of value.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update Then
                        If Me.ServiceType_MultiActivityAdultDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any visibility value not listed above hides the field. A new member of
                ' CheckVisibilityEnum stays hidden here until it gets its own Case.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ServiceType_MultiActivityDiscountMaxNo "

    ''' <summary>
    ''' This setting has Integer type, and 0 stands for both an unset value and a missing lookup.
    ''' For example, a lookup holding 3 shows the field in Update mode, while 0 hides it.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo() As Integer
        Get
            ' The design-mode check runs before the lookup, so the designer always gets a fixed
            ' sample value and never reads ServiceType_ServiceTypeLK.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' The design-time sample is 1, which is non-zero, so the field passes the
                ' Update-mode check in the _Visible property during design.
                Return 1
            End If
            ' The lookup is read once into a local, so the null test and the returned value use
            ' the same instance.
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                ' Returning Nothing from an Integer getter yields 0. With no lookup, the
                ' Update-mode check in the matching _Visible property therefore hides the field.
                Return Nothing
            End If
            Return c.MultiActivityDiscountMaxNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update Then
                        ' If no lookup is present, the getter returns 0, so this branch hides the
                        ' field.
                        If Me.ServiceType_MultiActivityDiscountMaxNo = 0 Then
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

#End Region
#Region " ServiceType_SendWithdrawalEmail "

    ''' <summary>
    ''' This read-only flag comes straight from the service type lookup. It is False in design mode
    ''' and when no lookup is present.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                ' Returning Nothing from a Boolean getter yields False, so a missing service type
                ' lookup reads exactly like a flag that is switched off. Callers cannot tell the
                ' two apart.
                Return Nothing
            End If
            Return c.SendWithdrawalEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendWithdrawalEmail", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' The only branch is Case Else, so every view mode shows the field under
                    ' Default visibility. Unlike the number, Guid and text fields, a flag stays
                    ' visible in Update mode even when it is False.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ServiceType_SendTransferEmail "

    ''' <summary>
    ''' This read-only flag comes from the service type lookup. It is False in design mode and when
    ''' no lookup is present.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.SendTransferEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendTransferEmail", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Flags have no empty-value test, so under Default visibility this field shows
                    ' in every view mode.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ServiceType_SendNextLessonEmail "

    ''' <summary>
    ''' This read-only flag comes from the service type lookup. It is False in design mode and when
    ''' no lookup is present.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.SendNextLessonEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendNextLessonEmail", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Flags have no empty-value test, so under Default visibility this field shows
                    ' in every view mode.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ServiceType_SendWithdrawalAndTransferToTeacherEmail "

    ''' <summary>
    ''' This read-only flag comes from the service type lookup. It is False in design mode and when
    ''' no lookup is present.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Flags have no empty-value test, so under Default visibility this field shows
                    ' in every view mode.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ServiceType_SendNewApplicationToTeacherEmail "

    ''' <summary>
    ''' This read-only flag comes from the service type lookup. It is False in design mode and when
    ''' no lookup is present.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.SendNewApplicationToTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Flags have no empty-value test, so under Default visibility this field shows
                    ' in every view mode.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ServiceType_SendResourceAssignedEmail "

    ''' <summary>
    ''' This read-only flag comes from the service type lookup. It is False in design mode and when
    ''' no lookup is present.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.SendResourceAssignedEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Flags have no empty-value test, so under Default visibility this field shows
                    ' in every view mode.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ServiceType_ResourceServiceType "

    ''' <summary>
    ''' The result is empty when no lookup is present, and holds the lookup's value otherwise.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType() As Nullable(Of Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' The design-mode value has a value, so HasValue is True. The designer therefore
                ' shows this field even when previewing Update mode.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                ' For Nullable(Of Guid), Nothing gives an instance with no value. That is the
                ' state the HasValue test in ServiceType_ResourceServiceType_Visible treats as
                ' empty.
                Return Nothing
            End If
            Return c.ResourceServiceType
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ResourceServiceType", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update Then
                        ' Under Default visibility in Update mode, the field is hidden when no
                        ' resource service type is set.
                        If Not Me.ServiceType_ResourceServiceType.HasValue Then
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

#End Region
#Region " ServiceType_AssignmentInfo "

    ''' <summary>
    ''' The attribute states MaxLength 4000. This getter returns the stored text unchanged and does
    ''' not shorten longer values.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' The design-time placeholder is non-empty, so the designer shows the field in
                ' every view mode.
                Return "(AssignmentInfo Value)"
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                ' Nothing is passed through as a null string here. The _Visible check treats it
                ' the same as an empty string.
                Return Nothing
            End If
            Return c.AssignmentInfo
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AssignmentInfo", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update Then
                        ' In Visual Basic a string that is Nothing compares equal to "", so this
                        ' test hides the field in Update mode both when the text is empty and when
                        ' there is no service type lookup.
                        If Me.ServiceType_AssignmentInfo = "" Then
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

#End Region
#Region " ServiceType_ApplicationText "

    ''' <summary>
    ''' Same pattern as ServiceType_AssignmentInfo: a null lookup returns Nothing, and design mode
    ''' returns a non-empty placeholder.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(ApplicationText Value)"
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.ApplicationText
        End Get
    End Property

    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ApplicationText", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update Then
                        ' A Nothing value also compares equal to "", so a missing lookup hides
                        ' this field in Update mode.
                        If Me.ServiceType_ApplicationText = "" Then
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

#End Region
#Region " ServiceType_AcceptedText "

    <Tortenix.Core.VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(AcceptedText Value)"
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.AcceptedText
        End Get
    End Property

    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AcceptedText", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update Then
                        ' As with the other text fields, both Nothing and "" hide the field in
                        ' Update mode.
                        If Me.ServiceType_AcceptedText = "" Then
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

#End Region
#Region " ServiceType_OfferAcceptanceInfo "

    <Tortenix.Core.VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(OfferAcceptanceInfo Value)"
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.OfferAcceptanceInfo
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update Then
                        ' As with the other text fields, both Nothing and "" hide the field in
                        ' Update mode.
                        If Me.ServiceType_OfferAcceptanceInfo = "" Then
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

#End Region
#Region " ServiceType_WithdrawalEmailText "

    <Tortenix.Core.VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(WithdrawalEmailText Value)"
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.WithdrawalEmailText
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_WithdrawalEmailText", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update Then
                        ' As with the other text fields, both Nothing and "" hide the field in
                        ' Update mode.
                        If Me.ServiceType_WithdrawalEmailText = "" Then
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

#End Region
#Region " ServiceType_WithdrawalRequestText "

    <Tortenix.Core.VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(WithdrawalRequestText Value)"
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.WithdrawalRequestText
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_WithdrawalRequestText", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update Then
                        ' As with the other text fields, both Nothing and "" hide the field in
                        ' Update mode.
                        If Me.ServiceType_WithdrawalRequestText = "" Then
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

#End Region
#Region " ServiceType_DirectPurchase "

    ''' <summary>
    ''' This read-only flag comes from the service type lookup. It is False in design mode and when
    ''' no lookup is present.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.DirectPurchase
        End Get
    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_DirectPurchase", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Flags have no empty-value test, so under Default visibility this field shows
                    ' in every view mode.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ServiceType_UseOfferProcess "

    ''' <summary>
    ''' This read-only flag comes from the service type lookup. It is False in design mode and when
    ''' no lookup is present.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.UseOfferProcess
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_UseOfferProcess", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Flags have no empty-value test, so under Default visibility this field shows
                    ' in every view mode.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ServiceType_ProgressSchedules "

    ''' <summary>
    ''' This read-only flag comes from the service type lookup. It is False in design mode and when
    ''' no lookup is present.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.ProgressSchedules
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressSchedules", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Flags have no empty-value test, so under Default visibility this field shows
                    ' in every view mode.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ServiceType_ProgressPupils "

    ''' <summary>
    ''' This read-only flag comes from the service type lookup. It is False in design mode and when
    ''' no lookup is present.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "ProgressPupils")>
    Public ReadOnly Property ServiceType_ProgressPupils() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.ProgressPupils
        End Get
    End Property

    ''' <summary>
    ''' A user-defined label for ServiceType_ProgressPupils takes precedence over the translated
    ''' ProgressPupils text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupils_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupils", ret) Then
                ret = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
            End If
            Return ret
        End Get
    End Property

#End Region
End Class
