' Supplies read-only, display-ready values for a hire record view model. These are service type
' settings read from its service type lookup, each paired with a label and a visibility property,
' plus the additional information form resolved from a form lookup. Labels, formatted text and
' visibility are decided in one order. User code is asked first through UserGetLabelDsc,
' UserGetFormattedValue or UserCodeCheckVisibility, and the text resources or built-in rules apply
' only when it declines. In design mode the lookup-backed value properties skip the lookups and
' return False or bracketed placeholder text. The resolved form is cached in
' m_AdditionalInformationForm_TortenixFormLK: its getter refills the cache when it is empty or
' holds another ID, its setter writes it, and the display name and description both read through
' that getter.
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports System.ServiceModel
Imports Tortenix.BusinessLogic.BusinessLogicDataManager
Imports System.Reflection.Emit
Imports Tortenix.Models
Imports Tortenix.Models.PharmacyDBTypes
Imports Tortenix.ViewModels.TortenixViewModelEnums
Imports Zendevio.ViewModels


Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Controls Backing Variables"
#End Region

    ''' <summary>
    ''' Display text is derived from ServiceType_BookingType on every read and never stored, so a
    ''' changed booking type shows the next time the property is read. Example: a stored 1 with no
    ''' user handler yields 'Groups'.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            ' c is handed to UserGetFormattedValue; when that call returns True, whatever c then
            ' holds is returned unchanged.
            Dim c As String = ""
            ' A user-supplied formatted value takes precedence. The fixed names below are used
            ' only when no user code handles the field.
            If Not UserGetFormattedValue("ServiceType_BookingType", c) Then
                ' Maps the stored code to its display name: 0 gives "Individual", 1 "Groups" and 2
                ' "List". Any other value gives an empty string.
                Select Case ServiceType_BookingType
                    Case 0
                        c = "Individual"
                    Case 1
                        c = "Groups"
                    Case 2
                        c = "List"
                    Case Else
                        ' Every branch assigns c, so any text left in c by a UserGetFormattedValue
                        ' call that returned False is overwritten here.
                        c = ""
                End Select
            End If
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Every _Label property in this file has this shape: the user-code key keeps the ServiceType_
    ''' prefix, while the text resource key is the bare column name, here 'BookingType'.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim c As String = ""
            ' A user label overrides the text resource. Otherwise the "BookingType" resource is
            ' used, with "Booking Type" as its default.
            If Not UserGetLabelDsc("ServiceType_BookingType", c) Then c = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' User code can force the field shown or hidden. Only NotHandled falls through to the built-in
    ''' rule, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is asked again on every read; its answer is not kept, so
            ' each read reruns the check and the built-in rule.
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    ' ViewMode is read only after user code returns NotHandled, so a Hidden or
                    ' Visible answer from user code applies in every view mode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode a booking type of 0 hides the field. An "Individual"
                        ' booking type is therefore never displayed read-only, though it stays
                        ' visible when editing.
                        If ServiceType_BookingType = 0 Then Return False
                        Return True
                    End If
                    ' Outside View mode the booking type is shown whatever its value, including 0.
                    Return True
                ' A visibility result outside the three known values hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only mirror of the RequestMedicalNotes column of the service type lookup. The VSEditor
    ''' attribute names tblServiceType as its source, and no setter exists here to change it.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestMedicalNotes")>
    Public ReadOnly Property ServiceType_RequestMedicalNotes As Boolean
        Get
            ' At design time a fixed False is returned, so the service type lookup is never read.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                ' With no service type lookup loaded the ?. yields Nothing, which If turns into
                ' False. The flag reads as not requested rather than unknown.
                Return If(ServiceType_ServiceTypeLK?.RequestMedicalNotes, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestMedicalNotes_Label As String
        Get
            Dim c As String = ""
            ' Example of the key split: user code is asked for 'ServiceType_RequestMedicalNotes',
            ' while the resource lookup uses 'RequestMedicalNotes' with 'Request Medical Notes' as
            ' its default.
            If Not UserGetLabelDsc("ServiceType_RequestMedicalNotes", c) Then c = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Unlike the booking type, the flag's own value plays no part in whether it is shown. Only a
    ''' Hidden answer from user code, or a result outside the three named values, hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestMedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestMedicalNotes")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    ' Without a user-code decision the flag is shown in every view mode, including
                    ' View, even when it is False.
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Editor metadata ties this flag to tblServiceType.RequestSpecialAccess. Outside design mode
    ''' the value always comes from ServiceType_ServiceTypeLK.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestSpecialAccess")>
    Public ReadOnly Property ServiceType_RequestSpecialAccess As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                ' The lookup is read on each call and no copy is kept in this class, so replacing
                ' ServiceType_ServiceTypeLK changes the result on the next read.
                Return If(ServiceType_ServiceTypeLK?.RequestSpecialAccess, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestSpecialAccess_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestSpecialAccess", c) Then c = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestSpecialAccess_Visible As Boolean
        Get
            ' Of the named user-code answers only Hidden removes this field; Visible and
            ' NotHandled both end in True.
            Select Case UserCodeCheckVisibility("ServiceType_RequestSpecialAccess")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The nullable Boolean produced by ?. collapses to False here, so a caller cannot tell a
    ''' missing lookup apart from consents not being requested.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestPupilConsents")>
    Public ReadOnly Property ServiceType_RequestPupilConsents As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK?.RequestPupilConsents, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestPupilConsents_Label As String
        Get
            Dim c As String = ""
            ' When UserGetLabelDsc returns True, GetTextString is not called at all and the
            ' 'RequestPupilConsents' resource is never read.
            If Not UserGetLabelDsc("ServiceType_RequestPupilConsents", c) Then c = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestPupilConsents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestPupilConsents")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    ' In View mode this flag stays visible even when False. In this file only the
                    ' booking type and the delegate type fields hide on a zero or empty value.
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Editor metadata points at tblServiceType.RequestShareInfo, while the value is read through
    ''' ServiceType_ServiceTypeLK, which must be loaded for anything but False to appear.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestShareInfo")>
    Public ReadOnly Property ServiceType_RequestShareInfo As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK?.RequestShareInfo, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestShareInfo_Label As String
        Get
            Dim c As String = ""
            ' A user label for 'ServiceType_RequestShareInfo' replaces the resource text
            ' completely; the two are never combined.
            If Not UserGetLabelDsc("ServiceType_RequestShareInfo", c) Then c = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestShareInfo_Visible As Boolean
        Get
            ' Order of precedence: a Hidden or Visible answer from user code is final, and the
            ' ViewMode check is reached only on NotHandled.
            Select Case UserCodeCheckVisibility("ServiceType_RequestShareInfo")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same design-time and missing-lookup handling as the other Request flags: both give False.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestEthnicity")>
    Public ReadOnly Property ServiceType_RequestEthnicity As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Worked case: with ServiceType_ServiceTypeLK set to Nothing, ?. yields a Nothing
                ' Boolean? and If(Nothing, False) returns False. With a lookup whose
                ' RequestEthnicity is True, True is returned.
                Return If(ServiceType_ServiceTypeLK?.RequestEthnicity, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestEthnicity_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestEthnicity", c) Then c = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestEthnicity_Visible As Boolean
        Get
            ' The key passed is the property name without _Visible, the same key the label
            ' property passes to UserGetLabelDsc.
            Select Case UserCodeCheckVisibility("ServiceType_RequestEthnicity")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Lookup-backed and read-only: this view model reports the FSM request setting of the service
    ''' type but cannot change it.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestFSM")>
    Public ReadOnly Property ServiceType_RequestFSM As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                ' With a lookup whose RequestFSM is True this returns True; with no lookup loaded
                ' it returns False.
                Return If(ServiceType_ServiceTypeLK?.RequestFSM, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestFSM_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestFSM", c) Then c = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestFSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestFSM")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the RequestLAC column of the service type lookup. Design mode returns False before
    ''' the lookup is touched, so no lookup is needed in the designer.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestLAC")>
    Public ReadOnly Property ServiceType_RequestLAC As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK?.RequestLAC, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestLAC_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestLAC", c) Then c = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestLAC_Visible As Boolean
        Get
            ' The result does not depend on RequestLAC being True or False; value and visibility
            ' are decided separately.
            Select Case UserCodeCheckVisibility("ServiceType_RequestLAC")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' RequestSEN is read from the lookup on each call. Nothing in this getter caches it or raises
    ''' a change notice when the lookup changes.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestSEN")>
    Public ReadOnly Property ServiceType_RequestSEN As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK?.RequestSEN, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestSEN_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestSEN", c) Then c = EnsembleViewModel.GetTextString("RequestSEN", "Request SEN")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestSEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestSEN")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors RequestPupilSchool from the lookup and, like the other flags, is False whenever the
    ''' lookup is absent.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestPupilSchool")>
    Public ReadOnly Property ServiceType_RequestPupilSchool As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK?.RequestPupilSchool, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestPupilSchool_Label As String
        Get
            Dim c As String = ""
            ' The text resource is consulted only after user code declines the label, with
            ' 'Request Pupil School' passed as its fallback text.
            If Not UserGetLabelDsc("ServiceType_RequestPupilSchool", c) Then c = EnsembleViewModel.GetTextString("RequestPupilSchool", "Request Pupil School")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestPupilSchool_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestPupilSchool")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same lookup projection for RequestHasBeenInCare: design mode and a missing lookup both read
    ''' as False.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestHasBeenInCare")>
    Public ReadOnly Property ServiceType_RequestHasBeenInCare As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK?.RequestHasBeenInCare, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestHasBeenInCare_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestHasBeenInCare", c) Then c = EnsembleViewModel.GetTextString("RequestHasBeenInCare", "Request Has Been In Care")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestHasBeenInCare_Visible As Boolean
        Get
            ' The per-field key 'ServiceType_RequestHasBeenInCare' lets user code hide this flag
            ' without affecting the other Request flags.
            Select Case UserCodeCheckVisibility("ServiceType_RequestHasBeenInCare")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors RequestIsCarer. An absent lookup and a stored False give the same result here.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestIsCarer")>
    Public ReadOnly Property ServiceType_RequestIsCarer As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK?.RequestIsCarer, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestIsCarer_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestIsCarer", c) Then c = EnsembleViewModel.GetTextString("RequestIsCarer", "Request Is Carer")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestIsCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestIsCarer")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only projection of RequestInterest from the lookup, with a fixed False at design time.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestInterest")>
    Public ReadOnly Property ServiceType_RequestInterest As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK?.RequestInterest, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestInterest_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestInterest", c) Then c = EnsembleViewModel.GetTextString("RequestInterest", "Request Interest")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestInterest")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' RequestNationality follows the same rule as the other Request flags and returns False
    ''' without a lookup.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "RequestNationality")>
    Public ReadOnly Property ServiceType_RequestNationality As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK?.RequestNationality, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestNationality_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestNationality", c) Then c = EnsembleViewModel.GetTextString("RequestNationality", "Request Nationality")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestNationality_Visible As Boolean
        Get
            ' None of the Boolean Request flags has a value-dependent View-mode rule, so each is
            ' shown unless user code answers Hidden or returns an unknown result.
            Select Case UserCodeCheckVisibility("ServiceType_RequestNationality")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 50 matches the editor metadata for tblServiceType.DelegateType1. The property is
    ''' read-only here and only mirrors the lookup value.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' The designer placeholder is non-empty, so the View-mode visibility rule shows
                ' the field at design time.
                Return "(DelegateType1 Value)"
            Else
                ' Yields Nothing when no service type lookup is loaded.
                Return ServiceType_ServiceTypeLK?.DelegateType1
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user-code label key is 'ServiceType_DelegateType1'. The resource key is 'DelegateType1',
    ''' with 'Delegate Type 1' as its default text.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType1", c) Then c = EnsembleViewModel.GetTextString("DelegateType1", "Delegate Type 1")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Example for NotHandled: in View mode a DelegateType1 of 'Type A' is shown, while '' or a
    ''' missing lookup hides it. Outside View mode the field is shown in all three cases.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Visual Basic's = treats Nothing as equal to "". So in View mode the
                        ' field is hidden both when the delegate type is empty and when no service
                        ' type lookup is loaded.
                        If ServiceType_DelegateType1 = "" Then Return False
                        ' Any non-empty value, even a single space, counts as present and shows
                        ' the field.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 50 is editor metadata only; this getter neither checks nor trims the length of the
    ''' lookup value.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DelegateType2 Value)"
            Else
                ' A String lookup property needs no If(..., False) wrapper: ?. already yields
                ' Nothing, and the visibility rule treats Nothing like an empty string.
                Return ServiceType_ServiceTypeLK?.DelegateType2
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType2", c) Then c = EnsembleViewModel.GetTextString("DelegateType2", "Delegate Type 2")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            ' An empty DelegateType2 hides the field only in View mode; outside View mode it is
            ' still shown.
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Same View-mode rule as DelegateType1: an empty or missing value hides
                        ' the field.
                        If ServiceType_DelegateType2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third delegate slot, with the same 50-character editor limit and the same read-only lookup
    ''' projection as the first two.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DelegateType3 Value)"
            Else
                Return ServiceType_ServiceTypeLK?.DelegateType3
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType3", c) Then c = EnsembleViewModel.GetTextString("DelegateType3", "Delegate Type 3")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Same View-mode rule as DelegateType1: an empty or missing value hides
                        ' the field.
                        If ServiceType_DelegateType3 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth delegate slot. Each slot is read and hidden on its own, so an empty DelegateType2 has
    ''' no effect on DelegateType4.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DelegateType4 Value)"
            Else
                Return ServiceType_ServiceTypeLK?.DelegateType4
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType4", c) Then c = EnsembleViewModel.GetTextString("DelegateType4", "Delegate Type 4")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Same View-mode rule as DelegateType1: an empty or missing value hides
                        ' the field.
                        If ServiceType_DelegateType4 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the Archive flag of the service type lookup. This getter reports it but does not
    ''' itself filter or hide anything.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "Archive")>
    Public ReadOnly Property ServiceType_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing service type lookup reads as not archived.
                Return If(ServiceType_ServiceTypeLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim c As String = ""
            ' The resource key and the default text are both 'Archive'.
            If Not UserGetLabelDsc("ServiceType_Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.NotHandled
                    ' Without a user-code decision the archive flag is shown in every view mode.
                    If Me.ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Resolves the form for AdditionalInformationForm, checking the parent record card first, then
    ''' the available lookup list. The setter writes the lookup's ID back and flags the record as
    ''' modified.
    ''' </summary>
    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            ' AdditionalInformationForm is a nullable ID, so HasValue gates every resolution step
            ' below.
            If AdditionalInformationForm.HasValue Then
                ' The parent card's own lookup is returned without checking its ID against
                ' AdditionalInformationForm. The test uses GetType Is, so it matches only a parent
                ' of exactly type TortenixFormViewModel, not a subclass.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(TortenixFormViewModel) Then
                    ' Example: an item whose collection is owned by a TortenixFormViewModel card
                    ' gets that card's LKTortenixFormViewModel here. The cache is neither read nor
                    ' updated on this path.
                    Return CType(ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                    ' Attached to a collection that has no form lookup list: the form cannot be
                    ' resolved, and the cache is left unchanged.
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                    ' Detached with no TortenixFormLK list of its own: the form is likewise
                    ' unresolved, and the cache is left unchanged.
                    Return Nothing
                Else
                    ' The list is scanned only when the cache is empty or holds a different ID.
                    ' Repeated reads with an unchanged ID reuse the cached item without another
                    ' loop.
                    If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                        ' Clearing before the scan means a search with no match leaves Nothing
                        ' cached rather than an item carrying the old ID.
                        m_AdditionalInformationForm_TortenixFormLK = Nothing
                        ' ParentCollection decides which list is searched. An attached item never
                        ' falls back to its own list, even when the parent's list has no match.
                        If ParentCollection IsNot Nothing Then
                            ' When attached, the lookup list comes from the parent collection. The
                            ' first item whose ID matches wins, and the loop stops there.
                            For Each item As LKTortenixFormViewModel In ParentCollection.TortenixFormLK
                                ' HasValue was checked above, so this compares two present IDs.
                                ' Example: a stored ID of 7 picks the first item whose ID is 7.
                                If item.ID = AdditionalInformationForm Then
                                    m_AdditionalInformationForm_TortenixFormLK = item
                                    Exit For
                                End If
                            Next
                        Else
                            ' With no parent collection, the item's own TortenixFormLK list is
                            ' scanned instead. The branch above guarantees it is not Nothing here.
                            For Each item As LKTortenixFormViewModel In TortenixFormLK
                                ' The detached case uses the same first-match rule.
                                If item.ID = AdditionalInformationForm Then
                                    m_AdditionalInformationForm_TortenixFormLK = item
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    ' After a failed scan this returns Nothing. Because the cache is then Nothing,
                    ' the next read scans again.
                    Return m_AdditionalInformationForm_TortenixFormLK
                End If
            Else
                ' With no ID stored there is nothing to resolve. The cached value is neither read
                ' nor cleared.
                Return Nothing
            End If
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Assigning Nothing clears only the cached lookup. AdditionalInformationForm keeps its
            ' ID, so the getter can resolve the same form again from the list.
            m_AdditionalInformationForm_TortenixFormLK = value
            ' When AdditionalInformationForm has no value, the <> comparison yields Nothing rather
            ' than True, so HasValue is tested separately to make a first assignment set the ID.
            ' Nothing is written and nothing is marked modified when the ID already matches.
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso (AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID OrElse Not AdditionalInformationForm.HasValue) Then
                ' Copying the ID keeps the getter's cache check satisfied, so the next read
                ' returns this same object without a scan, unless the parent card branch applies
                ' first.
                AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                ' An attached item reports the change through its collection. A detached one sets
                ' Modified on its CommonViewModel base instead.
                If Me.Attached Then
                    ' For attached items the Modified flag set is the collection's, not this
                    ' item's.
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads through the AdditionalInformationForm_TortenixFormLK getter, so each read may run the
    ''' parent check or the list scan described there.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' At design time the form lookup getter and its list scan are skipped.
                Return "(DisplayName)"
            Else
                ' Nothing when no form resolves: no ID stored, no lookup list, or no matching
                ' item.
                Return AdditionalInformationForm_TortenixFormLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The description is taken from the resolved form lookup. MaxLength 100 is the editor limit
    ''' declared for tblTortenixForm.TortenixFormDsc.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            ' At design time a placeholder is returned and the form lookup getter is not called.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                ' Nothing under the same conditions as the display name above.
                Return AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc
            End If
        End Get
    End Property


End Class
