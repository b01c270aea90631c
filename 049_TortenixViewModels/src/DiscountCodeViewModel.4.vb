' Exposes read-only fields of the service type linked to a discount code, so a record card can
' show them beside the code's own data. Each field is a group of properties: a value read through
' ServiceType_ServiceTypeLK, with a fixed placeholder in design mode; a label taken from a user
' override or else from EnsembleViewModel's text lookup; and a visibility flag decided first by
' UserCodeCheckVisibility and then by ViewMode. BookingType also gets a formatted text. The label
' and visibility getters evaluate the value getter on demand, and no field is declared here to
' hold results. No property has a setter, so these values can only change on the service type
' itself.
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class DiscountCodeViewModel
    Inherits RecordCardBaseViewModel(Of DiscountCodeModel)

#Region "ServiceType_EmailTemplateStudyAccepted"

    ''' <summary>
    ''' The key passed to UserGetLabelDsc is NameOf the value property, so renaming
    ''' ServiceType_EmailTemplateStudyAccepted also changes the key that user label overrides are
    ''' looked up by.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Label As String
        Get
            ' result starts as an empty string and is handed to UserGetLabelDsc; whenever that
            ' call reports True, result is returned exactly as the call left it.
            Dim result As String = ""
            ' A False return means no user label applies, so the text lookup runs with key
            ' "EmailTemplateStudyAccepted" and "Email Template Study Accepted" as the readable
            ' default passed alongside it.
            If UserGetLabelDsc(NameOf(ServiceType_EmailTemplateStudyAccepted), result) = False Then result = EnsembleViewModel.GetTextString("EmailTemplateStudyAccepted", "Email Template Study Accepted")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' A user rule and the view mode combine here: Hide and Show from UserCodeCheckVisibility
    ''' decide outright, and only UseDefaults falls through to the ViewMode check.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Visible As Boolean
        Get
                ' The rule is looked up under the same NameOf key as the label, so one rename
                ' keeps the label override and the visibility rule attached to the same field.
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_EmailTemplateStudyAccepted))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                ' In Display mode an unset value hides the row, so an empty
                                ' read-only field is not drawn; every other ViewMode reaches Case
                                ' Else and shows the field even when it is Nothing.
                                If ServiceType_EmailTemplateStudyAccepted Is Nothing Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            ' Reached only when UserCodeCheckVisibility returns something other than Hide, Show or
            ' UseDefaults, and that case hides the field.
            Return False
        End Get
    End Property

#End Region ' ServiceType_EmailTemplateStudyAccepted

#Region "ServiceType_DaysEvaluationOffersOpen"

    ''' <summary>
    ''' The attribute ties the property to the DaysEvaluationOffersOpen column of tblServiceType;
    ''' there is no setter, so the value is only mirrored from the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysEvaluationOffersOpen")>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen As Byte
        Get
            ' In design mode the lookup is never touched and the constant 1 is returned, giving
            ' the designer a value to render.
            If Bootstrapper.isDesignMode Then Return 1
            ' The null-conditional ?. reads DaysEvaluationOffersOpen only when
            ' ServiceType_ServiceTypeLK is not Nothing.
            Return ServiceType_ServiceTypeLK?.DaysEvaluationOffersOpen
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern as the other fields, with "DaysEvaluationOffersOpen" as the text key.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Label As String
        Get
            Dim result As String = ""
            ' If a user label exists it wins; otherwise the text lookup supplies the label, with
            ' "Days Evaluation Offers Open" passed as the default.
            If UserGetLabelDsc(NameOf(ServiceType_DaysEvaluationOffersOpen), result) = False Then result = EnsembleViewModel.GetTextString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Under UseDefaults both ViewMode branches return True, so a day count is shown in every mode,
    ''' including when it is 0. Hiding it therefore needs a Hide rule from UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_DaysEvaluationOffersOpen))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            ' Any CheckVisibilityEnum value outside the three handled cases ends here and hides
            ' the field.
            Return False
        End Get
    End Property

#End Region ' ServiceType_DaysEvaluationOffersOpen

#Region "ServiceType_DaysWaitingListInvitesOpen"

    ''' <summary>
    ''' The attribute maps the property to the DaysWaitingListInvitesOpen column of tblServiceType;
    ''' like the evaluation-offers count, it is a Byte with no setter.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysWaitingListInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen As Byte
        Get
            ' In design mode the constant 1 is returned without consulting the lookup.
            If Bootstrapper.isDesignMode Then Return 1
            ' The member is read only when the lookup object is present, because ?. short-circuits
            ' on Nothing.
            Return ServiceType_ServiceTypeLK?.DaysWaitingListInvitesOpen
        End Get
    End Property
    ''' <summary>
    ''' The label override key is NameOf(ServiceType_DaysWaitingListInvitesOpen), the same key the
    ''' visibility rule below uses.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Label As String
        Get
            Dim result As String = ""
            ' Falls back to the text key "DaysWaitingListInvitesOpen" with "Days Waiting List
            ' Invites Open" as the default text.
            If UserGetLabelDsc(NameOf(ServiceType_DaysWaitingListInvitesOpen), result) = False Then result = EnsembleViewModel.GetTextString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' As with the other day count, UseDefaults shows the field in every ViewMode, so only an
    ''' explicit Hide rule removes it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_DaysWaitingListInvitesOpen))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            ' Unrecognised rule values hide the field.
            Return False
        End Get
    End Property

#End Region ' ServiceType_DaysWaitingListInvitesOpen

#Region "ServiceType_InviteOpenPeriodText"

    ''' <summary>
    ''' MaxLength:=200 on the attribute records the column width for InviteOpenPeriodText in
    ''' tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' The design-mode placeholder contains the field name, so a design surface shows which
            ' binding each control uses.
            If Bootstrapper.isDesignMode Then Return "(InviteOpenPeriodText Value)"
            ' String is a reference type, so a Nothing lookup makes this return Nothing.
            Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim result As String = ""
            ' The text lookup uses key "InviteOpenPeriodText" only when no user label is found,
            ' with "Invite Open Period Text" as the default.
            If UserGetLabelDsc(NameOf(ServiceType_InviteOpenPeriodText), result) = False Then result = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for this text field depends on its content in Display mode, unlike the day counts
    ''' above.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_InviteOpenPeriodText))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                ' VB's = operator treats Nothing as equal to an empty string, so
                                ' both a missing lookup and a blank text hide the field in Display
                                ' mode; other modes show it regardless.
                                If ServiceType_InviteOpenPeriodText = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            ' Falls through to hidden for any unhandled rule value.
            Return False
        End Get
    End Property

#End Region ' ServiceType_InviteOpenPeriodText

#Region "ServiceType_Manager"

    ''' <summary>
    ''' The attribute maps the property to the Manager column of tblServiceType; the Guid? type lets
    ''' Nothing stand for no value.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            ' Design mode returns a fixed parsed Guid. Because it is not Nothing, the Display-mode
            ' check below shows the field on a design surface.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing when ServiceType_ServiceTypeLK is Nothing, because ?. yields a null
            ' Guid? in that case.
            Return ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property
    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim result As String = ""
            ' Label key "Manager" with default text "Manager" is used when no user label is found.
            If UserGetLabelDsc(NameOf(ServiceType_Manager), result) = False Then result = EnsembleViewModel.GetTextString("Manager", "Manager")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Under UseDefaults the manager field is shown unless the view is in Display mode and no Guid
    ''' is present.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_Manager))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                ' The Is Nothing test relies on the Guid? type; an unset manager
                                ' hides the row only in Display mode.
                                If ServiceType_Manager Is Nothing Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            ' Unhandled rule values hide the field.
            Return False
        End Get
    End Property

#End Region ' ServiceType_Manager

#Region "ServiceType_AssistantManager"

    ''' <summary>
    ''' The attribute maps the property to the AssistantManager column of tblServiceType, using the
    ''' same Guid? convention as Manager.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            ' Like Manager, design mode returns a parsed fixed Guid, so the field counts as set
            ' there.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the lookup is absent, which the Display-mode check below treats as
            ' unset.
            Return ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim result As String = ""
            ' Falls back to key "AssistantManager" with "Assistant Manager" as the default text.
            If UserGetLabelDsc(NameOf(ServiceType_AssistantManager), result) = False Then result = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The rule matches ServiceType_Manager_Visible, but it is keyed by
    ''' NameOf(ServiceType_AssistantManager), so the two fields can be shown or hidden
    ''' independently.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_AssistantManager))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                ' Display mode hides an unset assistant manager; other modes keep
                                ' the field visible.
                                If ServiceType_AssistantManager Is Nothing Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            ' Hidden when the rule value is none of the three handled cases.
            Return False
        End Get
    End Property

#End Region ' ServiceType_AssistantManager

#Region "ServiceType_BookingType"

    ''' <summary>
    ''' BookingType is an Integer code from the BookingType column of tblServiceType;
    ''' ServiceType_BookingType_Formatted below turns it into text.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            ' The design-mode value 0 formats as "Individual", and under the Display-mode rule
            ' below it also hides the field.
            If Bootstrapper.isDesignMode Then Return 0
            Return ServiceType_ServiceTypeLK?.BookingType
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for the booking code: a user formatter gets the first chance, then a fixed
    ''' mapping applies.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            ' result starts empty and is returned as UserGetFormattedValue leaves it when that
            ' call reports True.
            Dim result As String = ""
            ' The key is a literal string rather than NameOf, so a rename of
            ' ServiceType_BookingType does not update it automatically.
            If UserGetFormattedValue("ServiceType_BookingType", result) = False Then
                ' Worked example: a booking code of 1 gives "Groups" and 2 gives "List", while 5
                ' reaches Case Else and gives an empty string.
                Select Case ServiceType_BookingType
                    Case 0
                        result = "Individual"
                    Case 1
                        result = "Groups"
                    Case 2
                        result = "List"
                    ' Codes outside 0 to 2 produce an empty string rather than the number, so an
                    ' unmapped code shows as blank text.
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim result As String = ""
            ' Label key "BookingType" with default "Booking Type" is used when no user label is
            ' set.
            If UserGetLabelDsc(NameOf(ServiceType_BookingType), result) = False Then result = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility tests the raw Integer code, not the formatted text.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_BookingType))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                ' In Display mode a code of 0 hides the field even though 0
                                ' formats as "Individual"; codes 1, 2 and any unmapped value stay
                                ' visible.
                                If ServiceType_BookingType = 0 Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            ' Unhandled rule values hide the field.
            Return False
        End Get
    End Property

#End Region ' ServiceType_BookingType

#Region "ServiceType_RequestMedicalNotes"

    ''' <summary>
    ''' This is the first of a run of Boolean flags, each mapped to a column of tblServiceType and
    ''' mirrored without a setter.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestMedicalNotes")>
    Public ReadOnly Property ServiceType_RequestMedicalNotes As Boolean
        Get
            ' Design mode reports the flag as False without reading the lookup.
            If Bootstrapper.isDesignMode Then Return False
            ' Reads RequestMedicalNotes through ?. so the member is touched only when a lookup is
            ' present.
            Return ServiceType_ServiceTypeLK?.RequestMedicalNotes
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestMedicalNotes_Label As String
        Get
            Dim result As String = ""
            ' Falls back to key "RequestMedicalNotes" with "Request Medical Notes" as the default
            ' text.
            If UserGetLabelDsc(NameOf(ServiceType_RequestMedicalNotes), result) = False Then result = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Under UseDefaults a Boolean flag is shown in every ViewMode, so a False value still appears
    ''' in Display mode rather than being hidden as empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestMedicalNotes_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestMedicalNotes))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            ' Hidden for any unhandled rule value.
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestMedicalNotes

#Region "ServiceType_RequestSpecialAccess"

    ''' <summary>
    ''' Boolean flag mapped to the RequestSpecialAccess column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestSpecialAccess")>
    Public ReadOnly Property ServiceType_RequestSpecialAccess As Boolean
        Get
            ' The design-mode value is False.
            If Bootstrapper.isDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestSpecialAccess
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestSpecialAccess_Label As String
        Get
            Dim result As String = ""
            ' Label key "RequestSpecialAccess" with "Request Special Access" as the default.
            If UserGetLabelDsc(NameOf(ServiceType_RequestSpecialAccess), result) = False Then result = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Shown in all modes under UseDefaults; only a Hide rule removes it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestSpecialAccess_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestSpecialAccess))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestSpecialAccess

#Region "ServiceType_RequestPupilConsents"

    ''' <summary>
    ''' Boolean flag mapped to the RequestPupilConsents column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestPupilConsents")>
    Public ReadOnly Property ServiceType_RequestPupilConsents As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' The member is read only when ServiceType_ServiceTypeLK is not Nothing.
            Return ServiceType_ServiceTypeLK?.RequestPupilConsents
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestPupilConsents_Label As String
        Get
            Dim result As String = ""
            ' Label key "RequestPupilConsents" with "Request Pupil Consents" as the default.
            If UserGetLabelDsc(NameOf(ServiceType_RequestPupilConsents), result) = False Then result = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other flags: Hide and Show decide outright, and UseDefaults always shows.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestPupilConsents_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestPupilConsents))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestPupilConsents

#Region "ServiceType_RequestShareInfo"

    ''' <summary>
    ''' Boolean flag mapped to the RequestShareInfo column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestShareInfo")>
    Public ReadOnly Property ServiceType_RequestShareInfo As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestShareInfo
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestShareInfo_Label As String
        Get
            Dim result As String = ""
            ' Label key "RequestShareInfo" with "Request Share Info" as the default text.
            If UserGetLabelDsc(NameOf(ServiceType_RequestShareInfo), result) = False Then result = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visible in every ViewMode under UseDefaults, whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestShareInfo_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestShareInfo))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestShareInfo

#Region "ServiceType_RequestEthnicity"

    ''' <summary>
    ''' Boolean flag mapped to the RequestEthnicity column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestEthnicity")>
    Public ReadOnly Property ServiceType_RequestEthnicity As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestEthnicity
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestEthnicity_Label As String
        Get
            Dim result As String = ""
            ' Label key "RequestEthnicity" with "Request Ethnicity" as the default.
            If UserGetLabelDsc(NameOf(ServiceType_RequestEthnicity), result) = False Then result = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Follows the flag rule: only UserCodeCheckVisibility can hide it, through Hide or an
    ''' unhandled value.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestEthnicity_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestEthnicity))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestEthnicity

#Region "ServiceType_RequestFSM"

    ''' <summary>
    ''' Boolean flag mapped to the RequestFSM column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestFSM")>
    Public ReadOnly Property ServiceType_RequestFSM As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestFSM
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestFSM_Label As String
        Get
            Dim result As String = ""
            ' The default text keeps the column's abbreviation as written, "Request FSM".
            If UserGetLabelDsc(NameOf(ServiceType_RequestFSM), result) = False Then result = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visible in all modes under UseDefaults.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestFSM_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestFSM))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestFSM

#Region "ServiceType_RequestLAC"

    ''' <summary>
    ''' Boolean flag mapped to the RequestLAC column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestLAC")>
    Public ReadOnly Property ServiceType_RequestLAC As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestLAC
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestLAC_Label As String
        Get
            Dim result As String = ""
            ' Label key "RequestLAC" with "Request LAC" as the default text.
            If UserGetLabelDsc(NameOf(ServiceType_RequestLAC), result) = False Then result = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same flag visibility rule: always shown under UseDefaults.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestLAC_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestLAC))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestLAC

#Region "ServiceType_RequestSEN"

    ''' <summary>
    ''' Boolean flag mapped to the RequestSEN column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestSEN")>
    Public ReadOnly Property ServiceType_RequestSEN As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestSEN
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestSEN_Label As String
        Get
            Dim result As String = ""
            ' Label key "RequestSEN" with "Request SEN" as the default.
            If UserGetLabelDsc(NameOf(ServiceType_RequestSEN), result) = False Then result = EnsembleViewModel.GetTextString("RequestSEN", "Request SEN")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Shown in all modes unless a Hide rule applies.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestSEN_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestSEN))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestSEN

#Region "ServiceType_RequestPupilSchool"

    ''' <summary>
    ''' Boolean flag mapped to the RequestPupilSchool column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestPupilSchool")>
    Public ReadOnly Property ServiceType_RequestPupilSchool As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestPupilSchool
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestPupilSchool_Label As String
        Get
            Dim result As String = ""
            ' Label key "RequestPupilSchool" with "Request Pupil School" as the default.
            If UserGetLabelDsc(NameOf(ServiceType_RequestPupilSchool), result) = False Then result = EnsembleViewModel.GetTextString("RequestPupilSchool", "Request Pupil School")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Flag visibility: Display and other modes both show it under UseDefaults.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestPupilSchool_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestPupilSchool))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestPupilSchool

#Region "ServiceType_RequestHasBeenInCare"

    ''' <summary>
    ''' Boolean flag mapped to the RequestHasBeenInCare column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestHasBeenInCare")>
    Public ReadOnly Property ServiceType_RequestHasBeenInCare As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestHasBeenInCare
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestHasBeenInCare_Label As String
        Get
            Dim result As String = ""
            ' Label key "RequestHasBeenInCare" with "Request Has Been In Care" as the default
            ' text.
            If UserGetLabelDsc(NameOf(ServiceType_RequestHasBeenInCare), result) = False Then result = EnsembleViewModel.GetTextString("RequestHasBeenInCare", "Request Has Been In Care")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Shown under UseDefaults in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestHasBeenInCare_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestHasBeenInCare))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestHasBeenInCare

#Region "ServiceType_RequestIsCarer"

    ''' <summary>
    ''' Boolean flag mapped to the RequestIsCarer column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestIsCarer")>
    Public ReadOnly Property ServiceType_RequestIsCarer As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestIsCarer
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestIsCarer_Label As String
        Get
            Dim result As String = ""
            ' Label key "RequestIsCarer" with "Request Is Carer" as the default.
            If UserGetLabelDsc(NameOf(ServiceType_RequestIsCarer), result) = False Then result = EnsembleViewModel.GetTextString("RequestIsCarer", "Request Is Carer")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same visibility rule as the other Boolean flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestIsCarer_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestIsCarer))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestIsCarer

#Region "ServiceType_RequestInterest"

    ''' <summary>
    ''' Boolean flag mapped to the RequestInterest column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestInterest")>
    Public ReadOnly Property ServiceType_RequestInterest As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestInterest
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestInterest_Label As String
        Get
            Dim result As String = ""
            ' Label key "RequestInterest" with "Request Interest" as the default text.
            If UserGetLabelDsc(NameOf(ServiceType_RequestInterest), result) = False Then result = EnsembleViewModel.GetTextString("RequestInterest", "Request Interest")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Always shown under UseDefaults; Hide or an unhandled rule value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestInterest_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestInterest))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestInterest

#Region "ServiceType_RequestNationality"

    ''' <summary>
    ''' Boolean flag mapped to the RequestNationality column of tblServiceType; it is the last flag
    ''' in the run.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestNationality")>
    Public ReadOnly Property ServiceType_RequestNationality As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestNationality
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestNationality_Label As String
        Get
            Dim result As String = ""
            ' Label key "RequestNationality" with "Request Nationality" as the default.
            If UserGetLabelDsc(NameOf(ServiceType_RequestNationality), result) = False Then result = EnsembleViewModel.GetTextString("RequestNationality", "Request Nationality")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Follows the flag rule, so a False nationality flag is still displayed.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestNationality_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestNationality))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_RequestNationality

#Region "ServiceType_DelegateType1"

    ''' <summary>
    ''' MaxLength:=50 on the attribute records the width of the DelegateType1 column in
    ''' tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            ' The placeholder names the field, so the design surface shows which binding it uses.
            If Bootstrapper.isDesignMode Then Return "(DelegateType1 Value)"
            ' Returns Nothing when the lookup is absent, which the Display-mode test below treats
            ' the same as blank.
            Return ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim result As String = ""
            ' Label key "DelegateType1" with "Delegate Type 1" as the default text.
            If UserGetLabelDsc(NameOf(ServiceType_DelegateType1), result) = False Then result = EnsembleViewModel.GetTextString("DelegateType1", "Delegate Type 1")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Unlike the flags, this text field depends on its content in Display mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType1))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                ' Nothing and "" both compare equal to "" in VB, so an absent or
                                ' blank delegate type hides the row only in Display mode.
                                If ServiceType_DelegateType1 = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            Return False
        End Get
    End Property

#End Region ' ServiceType_DelegateType1

#Region "ServiceType_DelegateType2"

    ''' <summary>
    ''' Second delegate-type text, also limited to MaxLength:=50 in tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            ' Design mode shows a field-named placeholder instead of reading the lookup.
            If Bootstrapper.isDesignMode Then Return "(DelegateType2 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim result As String = ""
            ' Label key "DelegateType2" with "Delegate Type 2" as the default.
            If UserGetLabelDsc(NameOf(ServiceType_DelegateType2), result) = False Then result = EnsembleViewModel.GetTextString("DelegateType2", "Delegate Type 2")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Keyed separately from DelegateType1, so each delegate type can be hidden on its own.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType2))
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaults
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.Display
                                ' Hidden in Display mode when the text is Nothing or empty; shown
                                ' in all other modes.
                                If ServiceType_DelegateType2 = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                End Select
            ' Any rule value outside Hide, Show and UseDefaults hides the field.
            Return False
        End Get
    End Property

#End Region ' ServiceType_DelegateType2

End Class
