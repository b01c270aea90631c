' Exposes columns of the service-type record linked to an event as read-only properties for a
' record card. Each column gets up to three properties: a value, a caption and a visibility flag.
' Every value getter returns a fixed literal in designer mode; otherwise it reads
' ServiceType_ServiceTypeLK through a null-conditional, so a missing lookup record yields Nothing,
' 0 or False. Captions ask UserGetLabelDsc first and fall back to EnsembleViewModel.GetTextString.
' Visibility asks UserCodeCheckVisibility first, and an AlwaysHide or AlwaysShow answer wins
' outright; otherwise Display mode may hide an empty value, while every other view mode shows the
' field.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of EventModel)

#Region "LK Field Properties - tblServiceType"

    ''' <summary>
    ''' No value property for this column sits beside this flag. Without a user-code override, the
    ''' result is True both in Display mode and in every other mode, so only UserCodeCheckVisibility
    ''' can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Visible As Boolean
        Get
            ' The override is keyed by the full property prefix. A custom rule for this field must
            ' match the exact string ServiceType_DaysWaitingListInvitesOpen.
            Select Case UserCodeCheckVisibility("ServiceType_DaysWaitingListInvitesOpen")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                ' Any answer other than the two explicit overrides falls through to the view-mode
                ' default below.
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to column InviteOpenPeriodText of tblServiceType and carries
    ''' a 200-character limit as metadata. The getter itself never checks or trims the length.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' In designer mode a literal text is returned, so a bound form has something to lay
            ' out without the lookup record being loaded.
            If Bootstrapper.isDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            Else
                ' When the lookup record is absent, ?. short-circuits to Nothing, and that Nothing
                ' is returned as is rather than turned into an empty string.
                Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            ' strReturn starts empty and is handed to UserGetLabelDsc, which may fill it in. The
            ' text is replaced only when that call reports False.
            Dim strReturn As String = ""
            ' The user-code key is the prefixed name ServiceType_InviteOpenPeriodText, while the
            ' fallback text key is the bare column name. Renaming either side affects only its own
            ' lookup.
            If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Text fields use the strictest default rule: hidden in Display mode when empty, shown
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        ' VB string = treats Nothing as equal to "". Either a blank column or a
                        ' missing lookup record (value Nothing) therefore gives False here and
                        ' hides the field in Display mode.
                        If ServiceType_InviteOpenPeriodText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In edit-style modes the field stays visible even with no text, so the
                        ' caption still appears.
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to the Manager column of tblServiceType. It has no MaxLength because the value is a
    ''' nullable Guid, not text.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As System.Nullable(Of System.Guid)
        Get
            ' Designer mode parses a fixed Guid literal on each get instead of touching the lookup
            ' record. The result is never Nothing in that mode.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result is Nothing both when the lookup record is absent and when its Manager
                ' is empty. Callers cannot tell those two cases apart from this property.
                Return ServiceType_ServiceTypeLK?.Manager
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            ' The same two-step caption resolution as the text fields. Here the key and the
            ' fallback text are both plain Manager.
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_Manager", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("Manager", "Manager")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid fields follow the text rule, with "no value" meaning Nothing instead of an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        ' Is Nothing on a Nullable(Of Guid) is true only when no value is held.
                        ' Any Guid, including the one returned in designer mode, keeps the field
                        ' visible in Display mode.
                        If ServiceType_Manager Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A second nullable-Guid column from the same lookup record. Each property reads its own
    ''' column independently, so Manager and AssistantManager may differ or be empty independently.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional makes a missing lookup record and an empty AssistantManager
                ' column both come back as Nothing.
                Return ServiceType_ServiceTypeLK?.AssistantManager
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim strReturn As String = ""
            ' The override key is ServiceType_AssistantManager. The fallback caption splits the
            ' words as Assistant Manager.
            If UserGetLabelDsc("ServiceType_AssistantManager", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        ' With no lookup record the value is Nothing, so the field is hidden in
                        ' Display mode but still shown in any other mode.
                        If ServiceType_AssistantManager Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An integer code column, and unlike the text and Guid fields it is never Nothing. The value
    ''' getter and the two derived getters below all read it through this property.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 0
            Else
                ' If(..., 0) collapses a missing lookup record to 0. That is also the code the
                ' formatter turns into Individual, so "no record" and "Individual" look the same
                ' here.
                Return If(ServiceType_ServiceTypeLK?.BookingType, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the stored code into display text. A user-code formatter can replace the built-in
    ''' mapping entirely.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim strReturn As String = ""
            ' The built-in Select runs only when UserGetFormattedValue returns False. Otherwise
            ' the text that call supplied is returned unchanged.
            If UserGetFormattedValue("ServiceType_BookingType", strReturn) = False Then
                ' Mapping: 0 becomes Individual, 1 Groups, 2 List. For example BookingType 1
                ' yields Groups, and 5 or -1 falls to Case Else.
                Select Case ServiceType_BookingType

                    Case 0
                        strReturn = "Individual"
                    Case 1
                        strReturn = "Groups"
                    Case 2
                        strReturn = "List"
                    ' An unknown code gives an empty string rather than the number, so an unmapped
                    ' value shows as blank.
                    Case Else
                        strReturn = ""
                End Select
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim strReturn As String = ""
            ' Key ServiceType_BookingType for the user label; BookingType with caption Booking
            ' Type for the fallback.
            If UserGetLabelDsc("ServiceType_BookingType", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility tests the raw integer, not the formatted text, so a user formatter does not
    ''' change whether the field is hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        ' In Display mode code 0 hides the field. An Individual booking type, or a
                        ' missing lookup record that also reads as 0, is not shown there, while 1
                        ' or 2 is.
                        If ServiceType_BookingType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Display mode the field is always shown, whatever the code.
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag columns from here on share one shape. Designer mode gives False, and otherwise
    ''' If(lookup?.Flag, False) makes a missing lookup record read as False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestMedicalNotes")>
    Public ReadOnly Property ServiceType_RequestMedicalNotes As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A False result can mean either that the column is False or that no lookup record
                ' exists; nothing here separates the two.
                Return If(ServiceType_ServiceTypeLK?.RequestMedicalNotes, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestMedicalNotes_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_RequestMedicalNotes", strReturn) = False Then
                ' The fallback caption is Request Medical Notes, keyed by the bare column name
                ' RequestMedicalNotes.
                strReturn = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Flags are not hidden when False. Without an override the result is True in every view mode,
    ''' so a False flag still shows in Display mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestMedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestMedicalNotes")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    ' Both branches of this If give True, so ViewMode has no effect on this flag's
                    ' default visibility.
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestSpecialAccess. It follows the same flag rules as RequestMedicalNotes and
    ''' has no length metadata.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestSpecialAccess")>
    Public ReadOnly Property ServiceType_RequestSpecialAccess As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing lookup record gives False here rather than Nothing, because the If
                ' coalesces the nullable result.
                Return If(ServiceType_ServiceTypeLK?.RequestSpecialAccess, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestSpecialAccess_Label As String
        Get
            Dim strReturn As String = ""
            ' The user-code key carries the ServiceType_ prefix; the text key is the bare column
            ' name.
            If UserGetLabelDsc("ServiceType_RequestSpecialAccess", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Only an AlwaysHide answer from user code can hide this flag; otherwise it is shown in every
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestSpecialAccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestSpecialAccess")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestPupilConsents. The value comes only from the lookup record and never from
    ''' the event itself.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestPupilConsents")>
    Public ReadOnly Property ServiceType_RequestPupilConsents As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Null-conditional plus If means the getter cannot throw on a missing lookup
                ' record, and in that case returns False.
                Return If(ServiceType_ServiceTypeLK?.RequestPupilConsents, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestPupilConsents_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_RequestPupilConsents", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Same default as the other flags: visible regardless of ViewMode unless user code says
    ''' AlwaysHide.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestPupilConsents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestPupilConsents")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestShareInfo in tblServiceType; read-only like every property in this region.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestShareInfo")>
    Public ReadOnly Property ServiceType_RequestShareInfo As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' False both for a False column and for an absent lookup record.
                Return If(ServiceType_ServiceTypeLK?.RequestShareInfo, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestShareInfo_Label As String
        Get
            Dim strReturn As String = ""
            ' Fallback caption Request Share Info under key RequestShareInfo.
            If UserGetLabelDsc("ServiceType_RequestShareInfo", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' The visibility key passed to user code is ServiceType_RequestShareInfo, the same prefix the
    ''' label lookup uses.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestShareInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestShareInfo")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestEthnicity, a boolean column read through the same service-type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestEthnicity")>
    Public ReadOnly Property ServiceType_RequestEthnicity As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' If ServiceType_ServiceTypeLK is Nothing, the ?. access yields Nothing and the If
                ' turns it into False.
                Return If(ServiceType_ServiceTypeLK?.RequestEthnicity, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestEthnicity_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_RequestEthnicity", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Default visibility is True in both branches. A change in view mode therefore never hides
    ''' this flag on its own.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestEthnicity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestEthnicity")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestFSM; the abbreviation is kept exactly as it appears in the column name and
    ''' the caption.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestFSM")>
    Public ReadOnly Property ServiceType_RequestFSM As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Like the other flags, the result cannot be Nothing.
                Return If(ServiceType_ServiceTypeLK?.RequestFSM, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestFSM_Label As String
        Get
            Dim strReturn As String = ""
            ' Caption falls back to Request FSM, keeping the abbreviation as written.
            If UserGetLabelDsc("ServiceType_RequestFSM", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestFSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestFSM")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestLAC; same designer-mode and missing-record handling as the other boolean
    ''' columns.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestLAC")>
    Public ReadOnly Property ServiceType_RequestLAC As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Returns False when the lookup record is absent.
                Return If(ServiceType_ServiceTypeLK?.RequestLAC, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestLAC_Label As String
        Get
            Dim strReturn As String = ""
            ' The user label is looked up with ServiceType_RequestLAC; otherwise the Request LAC
            ' caption is used.
            If UserGetLabelDsc("ServiceType_RequestLAC", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestLAC_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestLAC")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestSEN. It shares the boolean pattern, so none of the per-mode rules differ
    ''' from the flags above.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestSEN")>
    Public ReadOnly Property ServiceType_RequestSEN As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Coalesced to False, so bindings always receive a plain Boolean.
                Return If(ServiceType_ServiceTypeLK?.RequestSEN, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestSEN_Label As String
        Get
            Dim strReturn As String = ""
            ' Key and caption follow the column name RequestSEN, with the Request SEN fallback.
            If UserGetLabelDsc("ServiceType_RequestSEN", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("RequestSEN", "Request SEN")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestSEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestSEN")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestPupilSchool in tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestPupilSchool")>
    Public ReadOnly Property ServiceType_RequestPupilSchool As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing lookup record and a False column both return False.
                Return If(ServiceType_ServiceTypeLK?.RequestPupilSchool, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestPupilSchool_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_RequestPupilSchool", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("RequestPupilSchool", "Request Pupil School")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visible in every mode unless UserCodeCheckVisibility answers AlwaysHide.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestPupilSchool_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestPupilSchool")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestHasBeenInCare, read straight from the service-type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestHasBeenInCare")>
    Public ReadOnly Property ServiceType_RequestHasBeenInCare As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' The If operator makes the result a non-nullable Boolean, with False on a missing
                ' lookup record.
                Return If(ServiceType_ServiceTypeLK?.RequestHasBeenInCare, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestHasBeenInCare_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_RequestHasBeenInCare", strReturn) = False Then
                ' The fallback caption spaces every word: Request Has Been In Care.
                strReturn = EnsembleViewModel.GetTextString("RequestHasBeenInCare", "Request Has Been In Care")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestHasBeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestHasBeenInCare")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestIsCarer; same shape as the other request flags.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestIsCarer")>
    Public ReadOnly Property ServiceType_RequestIsCarer As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' False is returned when ServiceType_ServiceTypeLK is Nothing.
                Return If(ServiceType_ServiceTypeLK?.RequestIsCarer, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestIsCarer_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_RequestIsCarer", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("RequestIsCarer", "Request Is Carer")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Default visibility ignores both the flag's value and ViewMode, so only user code can change
    ''' it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestIsCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestIsCarer")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestInterest in tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestInterest")>
    Public ReadOnly Property ServiceType_RequestInterest As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Coalesced to False like every boolean column in this region.
                Return If(ServiceType_ServiceTypeLK?.RequestInterest, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestInterest_Label As String
        Get
            Dim strReturn As String = ""
            ' User label key ServiceType_RequestInterest; fallback caption Request Interest.
            If UserGetLabelDsc("ServiceType_RequestInterest", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("RequestInterest", "Request Interest")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestInterest")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to RequestNationality, the last request flag before the text columns resume.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestNationality")>
    Public ReadOnly Property ServiceType_RequestNationality As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing lookup record reads as False.
                Return If(ServiceType_ServiceTypeLK?.RequestNationality, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestNationality_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_RequestNationality", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("RequestNationality", "Request Nationality")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Shown in all view modes by default, matching the other request flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestNationality_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestNationality")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to DelegateType1 with a 50-character limit carried as metadata. The four DelegateType
    ''' columns each read their own column with identical rules.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            ' In designer mode each DelegateType property returns its own literal text, so the
            ' four fields are distinguishable on a design surface.
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType1 Value)"
            Else
                ' Returns Nothing when the lookup record is missing, which the visibility check
                ' below treats as empty.
                Return ServiceType_ServiceTypeLK?.DelegateType1
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType1", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("DelegateType1", "Delegate Type 1")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Text rule again: hidden in Display mode when empty, shown in every other mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        ' Nothing and "" compare equal under VB string =, so a missing lookup
                        ' record hides DelegateType1 in Display mode just as a blank column does.
                        If ServiceType_DelegateType1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DelegateType2: same 50-character metadata and the same lookup path as DelegateType1.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType2 Value)"
            Else
                ' Nothing on a missing lookup record, and not converted to an empty string.
                Return ServiceType_ServiceTypeLK?.DelegateType2
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType2", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("DelegateType2", "Delegate Type 2")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        ' For example, in Display mode a DelegateType2 of "" gives False, and any
                        ' non-empty text gives True.
                        If ServiceType_DelegateType2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DelegateType3 mirrors the other delegate-type columns.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType3 Value)"
            Else
                ' The null-conditional read gives Nothing for a missing lookup record.
                Return ServiceType_ServiceTypeLK?.DelegateType3
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType3", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("DelegateType3", "Delegate Type 3")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        ' Empty or missing text hides this field only while ViewMode is Display.
                        If ServiceType_DelegateType3 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DelegateType4, the last delegate-type column, also limited to 50 characters by attribute
    ''' metadata.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType4 Value)"
            Else
                ' Same missing-record behaviour: Nothing is returned, never an exception.
                Return ServiceType_ServiceTypeLK?.DelegateType4
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType4", strReturn) = False Then
                strReturn = EnsembleViewModel.GetTextString("DelegateType4", "Delegate Type 4")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Else
                    If ViewMode = ViewModeEnum.Display Then
                        ' Hidden in Display mode when the value is Nothing or ""; visible
                        ' otherwise, and always visible in other modes.
                        If ServiceType_DelegateType4 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive has only a value getter in this region, with no caption or visibility property
    ''' beside it.
    ''' </summary>
    <VSEditor("tblServiceType", "Archive")>
    Public ReadOnly Property ServiceType_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Follows the flag rules: False in designer mode and False when the lookup record
                ' is absent.
                Return If(ServiceType_ServiceTypeLK?.Archive, False)
            End If
        End Get
    End Property

#End Region

End Class
