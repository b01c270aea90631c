' Presents fields of the service type record linked to a hire as read-only view-model properties,
' each read through the ServiceType_ServiceTypeLK lookup. Most fields come as a trio: a value
' property, a _Label property and a _Visible property that the view can bind to side by side.
' Value getters return fixed sample values in design mode and type defaults when the lookup is
' Nothing. Labels and visibility each ask user code first and fall back to built-in rules, so a
' user-code answer always overrides the defaults. The start date option also gets a _Formatted
' text built from its bit flags.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

'Custom concrete viewmodel for the HIRE table. This is intended to contain functionality / properties exposed by the
'HIRE table alone.
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' The VSEditor attribute ties this property to the MultiActivityDiscountMaxNo column of
    ''' tblServiceType. With no linked service type it reads 0, and because its _Visible rule hides
    ''' zero in add/edit modes, the field then disappears from those forms.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            ' Design mode returns 1 before the lookup is touched, so a designer gets a non-zero
            ' value and the _Visible rule below keeps the field shown while laying out forms.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' The lookup is read once into a local, so the Nothing test and the field read work on
            ' the same object instead of calling the lookup property twice.
            Dim vm0 = ServiceType_ServiceTypeLK
            ' `vm0 Is Nothing = True` evaluates as `(vm0 Is Nothing) = True`, so a missing lookup
            ' yields 0, not an exception.
            Return If(vm0 Is Nothing = True, 0, vm0.MultiActivityDiscountMaxNo)
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            ' Starts empty and is passed to UserGetLabelDsc; when that call returns True, whatever
            ' label holds afterwards is returned unchanged.
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", label) = False Then
                ' The fallback looks up the bare column name as the language key, with the spaced
                ' English text as the default when no translation exists.
                label = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages: an explicit Hide or Show from user code wins outright,
    ''' and only Notspecified falls through to the view-mode rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Add and edit modes apply a content test, while every other view mode shows
                    ' the field unconditionally.
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' Example: a hire with no service type reads 0 here, so the field is
                            ' hidden when adding or editing but still shown in any other mode.
                            Return If(Me.ServiceType_MultiActivityDiscountMaxNo = 0, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified, which hides the field.
            Return False
        End Get
    End Property


#Region "Properties"
    ''' <summary>
    ''' Follows the same zero-hides rule as the discount maximum, reading
    ''' ServiceType_MultiActivityAdultDiscount; 0 in add or edit mode hides the field unless user
    ''' code says Show.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            Return If(Me.ServiceType_MultiActivityAdultDiscount = 0, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Both design mode and a missing lookup give False, so callers cannot tell "no service type"
    ''' apart from "flag off" through this property.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, False, vm0.SendWithdrawalEmail)
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendWithdrawalEmail", label) = False Then
                label = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' For Boolean flags there is no content test: both view-mode branches return True, so unless
    ''' user code answers Hide, the field shows in every mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Add/edit and all other modes give the same result here, unlike the numeric
                    ' and text fields, where add/edit hides empty values.
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Same shape as the withdrawal flag: False when the lookup is Nothing, False in design mode,
    ''' otherwise the lookup's SendTransferEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, False, vm0.SendTransferEmail)
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim label As String = ""
            ' The user-code key is the full property-style name "ServiceType_SendTransferEmail",
            ' while the language key drops the prefix, so the two lookups use different
            ' identifiers for the same field.
            If Me.UserGetLabelDsc("ServiceType_SendTransferEmail", label) = False Then
                label = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Without a user-code override this field is visible whatever the flag's
                    ' value, including False.
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads SendNextLessonEmail through the shared lookup; a False result may come from the record
    ''' or from the lookup being absent.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, False, vm0.SendNextLessonEmail)
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendNextLessonEmail", label) = False Then
                label = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            ' Like the other flags, only an explicit Hide from user code or an unexpected enum
            ' value can make this False.
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads SendWithdrawalAndTransferToTeacherEmail from the lookup, defaulting to False in design
    ''' mode and when no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, False, vm0.SendWithdrawalAndTransferToTeacherEmail)
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", label) = False Then
                ' The default English text is the column name split into words; it appears only
                ' when no language string exists for the key.
                label = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            ' The identifier passed to user code must match the property name exactly for a
            ' per-field override to take effect.
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads SendResourceAssignedEmail, with the same False defaults for design mode and a missing
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, False, vm0.SendResourceAssignedEmail)
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", label) = False Then
                label = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both view-mode branches return True, so the resource-assigned flag stays
                    ' visible in every mode unless user code hides it.
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid: a missing lookup gives a null value (HasValue False), which the _Visible rule
    ''' uses to hide the field in add/edit modes.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Nullable(Of Guid)
        Get
            ' Design mode returns a parsed Guid rather than Nothing, so HasValue is True and the
            ' field counts as present while designing.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm0 = ServiceType_ServiceTypeLK
            ' `Nothing` in this `If` takes the Nullable(Of Guid) result type, so it becomes a null
            ' nullable rather than a default Guid.
            Return If(vm0 Is Nothing = True, Nothing, vm0.ResourceServiceType)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_ResourceServiceType", label) = False Then
                label = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' The content test here is HasValue, not comparison with a value: any
                            ' Guid, whatever it holds, counts as present.
                            Return If(Me.ServiceType_ResourceServiceType.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' MaxLength:=4000 on the editor attribute carries the column's text limit; the getter itself
    ''' applies no length check and returns the lookup's text as is.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' Design mode returns a bracketed sample string naming the column, so bound text
            ' controls show non-empty content and stay visible.
            If Bootstrapper.IsDesignMode = True Then Return "(AssignmentInfo Value)"
            Dim vm0 = ServiceType_ServiceTypeLK
            ' A missing lookup gives Nothing rather than an empty string; callers that need text
            ' must handle Nothing.
            Return If(vm0 Is Nothing = True, Nothing, vm0.AssignmentInfo)
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_AssignmentInfo", label) = False Then
                label = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' VB string `=` treats Nothing as equal to "", so both a missing
                            ' lookup and an empty text hide the field in add and edit modes.
                            Return If(Me.ServiceType_AssignmentInfo = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads ApplicationText with the same 4000 MaxLength attribute and the same
    ''' Nothing-when-missing behaviour as the assignment info text.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ApplicationText Value)"
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, Nothing, vm0.ApplicationText)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_ApplicationText", label) = False Then
                label = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' Example: if the lookup is Nothing, ServiceType_ApplicationText is
                            ' Nothing, Nothing = "" is True, and the field is hidden while adding
                            ' or editing.
                            Return If(Me.ServiceType_ApplicationText = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads AcceptedText from the service type; sample text in design mode, Nothing without a
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AcceptedText Value)"
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, Nothing, vm0.AcceptedText)
        End Get
    End Property

    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_AcceptedText", label) = False Then
                label = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' Empty or missing accepted text hides the field only in add/edit
                            ' modes; other modes show it even when blank.
                            Return If(Me.ServiceType_AcceptedText = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads OfferAcceptanceInfo from the service type, with the same text defaults as the other
    ''' 4000-character fields.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(OfferAcceptanceInfo Value)"
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, Nothing, vm0.OfferAcceptanceInfo)
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", label) = False Then
                label = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' Uses the same empty-or-Nothing test as the other text fields;
                            ' whitespace-only text is not empty and keeps the field visible.
                            Return If(Me.ServiceType_OfferAcceptanceInfo = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads WithdrawalEmailText, the body text counterpart of the SendWithdrawalEmail flag, with
    ''' the same text defaults as above.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WithdrawalEmailText Value)"
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, Nothing, vm0.WithdrawalEmailText)
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_WithdrawalEmailText", label) = False Then
                label = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' Hidden in add/edit when the text is empty or Nothing, independent of
                            ' whether SendWithdrawalEmail is set.
                            Return If(Me.ServiceType_WithdrawalEmailText = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads DirectPurchase; False when no service type is linked and in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, False, vm0.DirectPurchase)
        End Get
    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_DirectPurchase", label) = False Then
                label = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' As with the other flags, the add/edit branch returns True regardless
                            ' of the value.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads UseOfferProcess, with False for design mode and for a missing lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, False, vm0.UseOfferProcess)
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_UseOfferProcess", label) = False Then
                label = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' Visible by default in every mode; only user code can hide this flag.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads ProgressSchedules from the service type, defaulting to False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, False, vm0.ProgressSchedules)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressSchedules", label) = False Then
                label = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' No value test applies, so a False ProgressSchedules still shows its
                            ' field.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads ProgressPupils from the service type, defaulting to False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupils")>
    Public ReadOnly Property ServiceType_ProgressPupils As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, False, vm0.ProgressPupils)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupils_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressPupils", label) = False Then
                label = XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupils_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' The field stays visible in every mode unless user code returns Hide.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads ProgressPupilsAutomatically from the service type, defaulting to False when the lookup
    ''' is absent.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsAutomatically")>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, False, vm0.ProgressPupilsAutomatically)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", label) = False Then
                label = XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPupilsAutomatically")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' Visibility does not depend on ProgressPupils or any other flag; each
                            ' field's rule looks only at its own name and value.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Integer field: 1 in design mode, 0 without a lookup, which feeds the zero-hides rule in its
    ''' _Visible property.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, 0, vm0.ProgressPupilsReminderPeriod)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressPupilsReminderPeriod", label) = False Then
                label = XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPupilsReminderPeriod")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' A reminder period of 0, whether stored or caused by a missing
                            ' lookup, hides the field when adding or editing.
                            Return If(Me.ServiceType_ProgressPupilsReminderPeriod = 0, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Byte field with the same design-mode 1 and missing-lookup 0 as the integer fields, but its
    ''' _Visible rule has no zero test.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, 0, vm0.ProgressPupilsTimeLimit)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", label) = False Then
                label = XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPupilsTimeLimit")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeFlags.ModeAdd, ViewModeFlags.ModeEdit
                            ' Unlike the reminder period, a time limit of 0 does not hide this
                            ' field in add/edit modes; the branch returns True.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A Byte holding bit flags, decoded by the _Formatted property below; 0 when no service type
    ''' is linked, 1 in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim vm0 = ServiceType_ServiceTypeLK
            Return If(vm0 Is Nothing = True, 0, vm0.StartDateOption)
        End Get
    End Property

    ''' <summary>
    ''' Builds display text from the flag bits unless user code supplies a formatted value; this
    ''' property has no _Visible counterpart here.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim value As String = ""
            ' When UserGetFormattedValue returns True, value is returned as that call left it and
            ' no bits are decoded.
            If Me.UserGetFormattedValue("ServiceType_StartDateOption", value) = False Then
                ' Each bit is tested on its own, so several options can be set at once; bits above
                ' 4 are ignored, and 0 gives an empty string.
                If (Me.ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator is added only when text already exists, so the first matching
                    ' option has no leading " And ".
                    value = value & If(value = "", "", " And ") & "Start ASAP"
                End If
                If (Me.ServiceType_StartDateOption And 2) <> 0 Then
                    ' Example: a value of 3 sets bits 1 and 2 and yields "Start ASAP And Start of
                    ' Term or Half Term".
                    value = value & If(value = "", "", " And ") & "Start of Term or Half Term"
                End If
                If (Me.ServiceType_StartDateOption And 4) <> 0 Then
                    ' Example: a value of 5 skips bit 2 and yields "Start ASAP And Start Next
                    ' Term"; 7 gives all three joined by " And ".
                    value = value & If(value = "", "", " And ") & "Start Next Term"
                End If
            End If
            ' The option texts are fixed English strings that do not go through XperiosLanguage,
            ' unlike the labels.
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The label follows the same user-code-then-language fallback as every other field, keyed on
    ''' "StartDateOption".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("ServiceType_StartDateOption", label) = False Then
                label = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return label
        End Get
    End Property

#End Region

End Class
