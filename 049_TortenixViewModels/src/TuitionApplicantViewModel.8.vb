' Exposes fields of the service type lookup held in ServiceType_ServiceTypeLK as read-only
' properties of the tuition applicant view model. Each field comes with a _Label property and a
' _Visible property, and BookingType also has a _Formatted property. Value getters return fixed
' values when Bootstrapper.isDesignMode is set and otherwise read the lookup through the
' null-conditional operator. Label, format and visibility getters first ask the inherited user
' hooks (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility), keyed by the full
' property prefix such as "ServiceType_Manager", and only then apply a built-in default. None of
' the getters store anything, so every read recomputes from the lookup, ViewMode and the hooks.
Imports Zendevio.ViewModels

Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel
  Inherits PupilActivityViewModel

#Region "Properties"

  ''' <summary>
  ''' Label for the invite open period field. The override key passed to UserGetLabelDsc is the full
  ''' name "ServiceType_InviteOpenPeriodText", while the key passed to GetTextString drops the
  ''' "ServiceType_" prefix, so an override and a shared text entry are addressed by different
  ''' names.
  ''' </summary>
  Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
    Get
      ' Starts empty and is handed to UserGetLabelDsc; when that call returns True, the getter
      ' returns the variable as it then stands and GetTextString is never called.
      Dim labelResult As String = ""
      If Not UserGetLabelDsc("ServiceType_InviteOpenPeriodText", labelResult) Then
        ' Reached only when no override was reported; GetTextString receives the key
        ' "InviteOpenPeriodText" together with the literal text "Invite Open Period Text".
        labelResult = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")
      End If
      Return labelResult
    End Get
  End Property
  ''' <summary>
  ''' Decides whether the invite open period field is shown. A Hidden or Visible answer from
  ''' UserCodeCheckVisibility is final, and only UseDefault falls through to the value-based rule.
  ''' </summary>
  Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        ' Default rule for text fields: hide only when the form is in View mode and there is
        ' nothing to show.
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' In any ViewMode other than View, the field is shown even when its value is empty.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB string equality treats Nothing as equal to "", so a missing value and an empty
            ' string both hide the field in View mode.
            If ServiceType_InviteOpenPeriodText = "" Then
              Return False
            End If
          End If
          Return True
        ' Any visibility result other than Hidden, Visible or UseDefault hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' List value : Manager
  ''' [tblServiceType].[Manager] (GUID)
  ''' </summary>
  <VSEditor("tblServiceType", "Manager")>
  Public ReadOnly Property ServiceType_Manager() As Guid?
    Get
      ' In design mode the getter parses a fixed GUID literal and never touches the lookup;
      ' because the result is non-null, the emptiness check in ServiceType_Manager_Visible does
      ' not hide the field at design time.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' The null-conditional access yields Nothing when ServiceType_ServiceTypeLK is Nothing;
      ' otherwise it yields the Guid? the lookup holds for Manager.
      Return ServiceType_ServiceTypeLK?.Manager
    End Get
  End Property
  ''' <summary>
  ''' Override key "ServiceType_Manager"; if there is no override, the shared text key and the
  ''' literal text are both "Manager".
  ''' </summary>
  Public ReadOnly Property ServiceType_Manager_Label As String
    Get
      Dim labelResult As String = ""
      If Not UserGetLabelDsc("ServiceType_Manager", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("Manager", "Manager")
      End If
      Return labelResult
    End Get
  End Property
  ''' <summary>
  ''' Visibility for the manager GUID. It follows the same hook-first order as the text field, but
  ''' emptiness is tested with Is Nothing instead of comparing against "".
  ''' </summary>
  Public ReadOnly Property ServiceType_Manager_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_Manager")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For example, with UseDefault in View mode, a missing lookup or a lookup whose
            ' Manager is Nothing gives False, while any GUID value gives True.
            If ServiceType_Manager Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' List value : Assistant Manager
  ''' [tblServiceType].[AssistantManager] (GUID)
  ''' </summary>
  <VSEditor("tblServiceType", "AssistantManager")>
  Public ReadOnly Property ServiceType_AssistantManager() As Guid?
    Get
      ' Same design-mode shortcut as ServiceType_Manager, so under UseDefault the emptiness check
      ' below does not hide the assistant manager at design time.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' Nothing when either the lookup or its AssistantManager is Nothing, and
      ' ServiceType_AssistantManager_Visible treats both cases as empty.
      Return ServiceType_ServiceTypeLK?.AssistantManager
    End Get
  End Property
  ''' <summary>
  ''' Override key "ServiceType_AssistantManager", otherwise text key "AssistantManager" with the
  ''' spaced literal "Assistant Manager".
  ''' </summary>
  Public ReadOnly Property ServiceType_AssistantManager_Label As String
    Get
      Dim labelResult As String = ""
      If Not UserGetLabelDsc("ServiceType_AssistantManager", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
      End If
      Return labelResult
    End Get
  End Property
  ''' <summary>
  ''' Visibility for the assistant manager GUID; Hidden and Visible from the hook are final.
  ''' </summary>
  Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode the field is hidden unless a GUID is present; in every other ViewMode
            ' it is shown even when empty.
            If ServiceType_AssistantManager Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Integer value : Booking Type
  ''' ReadOnly [tblServiceType].[BookingType]
  ''' </summary>
  <VSEditor("tblServiceType", "BookingType")>
  Public ReadOnly Property ServiceType_BookingType() As Integer
    Get
      ' Design mode reports 0, which equals ServiceType_BookingTypeEnum.Individual, so under
      ' UseDefault in View mode ServiceType_BookingType_Visible returns False at design time.
      If Bootstrapper.isDesignMode Then
        Return 0
      End If
      ' Returns the lookup's BookingType as an Integer. ServiceType_BookingType_Formatted and
      ' ServiceType_BookingType_Visible both compare this number against the enum members below.
      Return ServiceType_ServiceTypeLK?.BookingType
    End Get
  End Property
  ''' <summary>
  ''' Values for the ServiceType_BookingType property
  ''' </summary>
  Public Enum ServiceType_BookingTypeEnum

    ''' <summary>
    ''' These members are compared directly with the Integer from ServiceType_BookingType.
    ''' Renumbering them would change both the formatted text and which value counts as Individual
    ''' for visibility.
    ''' </summary>
    Individual = 0
    Groups = 1
    List = 2

  End Enum
  ''' <summary>
  ''' Formatted value for property ServiceType_BookingType
  ''' </summary>
  Public ReadOnly Property ServiceType_BookingType_Formatted() As String
    Get
      ' Starts empty. A formatted-value override reported by UserGetFormattedValue wins; otherwise
      ' the number is mapped through the enum.
      Dim formatResult As String = ""
      If Not UserGetFormattedValue("ServiceType_BookingType", formatResult) Then
        ' For example, 0 gives "Individual", 1 gives "Groups" and 2 gives "List".
        Select Case ServiceType_BookingType
          Case ServiceType_BookingTypeEnum.Individual
            formatResult = "Individual"
          Case ServiceType_BookingTypeEnum.Groups
            formatResult = "Groups"
          Case ServiceType_BookingTypeEnum.List
            formatResult = "List"
          ' A number outside 0 to 2, such as 5 or -1, formats as an empty string instead of
          ' raising an error.
          Case Else
            formatResult = ""
        End Select
      End If
      Return formatResult
    End Get
  End Property
  ''' <summary>
  ''' Override key "ServiceType_BookingType", otherwise text key "BookingType" with the literal
  ''' "Booking Type".
  ''' </summary>
  Public ReadOnly Property ServiceType_BookingType_Label As String
    Get
      Dim labelResult As String = ""
      If Not UserGetLabelDsc("ServiceType_BookingType", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
      End If
      Return labelResult
    End Get
  End Property
  ''' <summary>
  ''' Visibility for the booking type. For this field, emptiness means the value Individual, not a
  ''' missing value.
  ''' </summary>
  Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_BookingType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' With UseDefault in View mode, 0 hides the field and 1 or 2 show it. An unrecognised
            ' number such as 7 is not Individual, so it is shown even though its formatted text is
            ' empty.
            If ServiceType_BookingType = ServiceType_BookingTypeEnum.Individual Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request Medical Notes
  ''' ReadOnly [tblServiceType].[RequestMedicalNotes]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestMedicalNotes")>
  Public ReadOnly Property ServiceType_RequestMedicalNotes() As Boolean
    Get
      ' The request flags that follow share this shape: False in design mode, otherwise the
      ' matching flag read through ServiceType_ServiceTypeLK each time the getter runs.
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads RequestMedicalNotes from the same lookup object that every other ServiceType_ getter
      ' here reads, so all of them follow a change to ServiceType_ServiceTypeLK.
      Return ServiceType_ServiceTypeLK?.RequestMedicalNotes
    End Get
  End Property
  ''' <summary>
  ''' Override key "ServiceType_RequestMedicalNotes", otherwise text key "RequestMedicalNotes".
  ''' </summary>
  Public ReadOnly Property ServiceType_RequestMedicalNotes_Label As String
    Get
      Dim labelResult As String = ""
      If Not UserGetLabelDsc("ServiceType_RequestMedicalNotes", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
      End If
      Return labelResult
    End Get
  End Property
  ''' <summary>
  ''' Visibility for the medical notes flag. The hook can force it Hidden or Visible.
  ''' </summary>
  Public ReadOnly Property ServiceType_RequestMedicalNotes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_RequestMedicalNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Under UseDefault this ViewMode test has no body, so a False flag is not treated as
          ' empty and the field is shown in every view mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request Special Access
  ''' ReadOnly [tblServiceType].[RequestSpecialAccess]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestSpecialAccess")>
  Public ReadOnly Property ServiceType_RequestSpecialAccess() As Boolean
    Get
      ' In design mode the special access flag reads as False, independent of any loaded lookup.
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      Return ServiceType_ServiceTypeLK?.RequestSpecialAccess
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSpecialAccess_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestSpecialAccess", otherwise text key "RequestSpecialAccess"
      ' with the spaced literal.
      If Not UserGetLabelDsc("ServiceType_RequestSpecialAccess", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSpecialAccess_Visible As Boolean
    Get
      ' Only the hook can hide this flag. UseDefault always reaches Return True whatever the
      ' flag's value or the ViewMode.
      Select Case UserCodeCheckVisibility("ServiceType_RequestSpecialAccess")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request Pupil Consents
  ''' ReadOnly [tblServiceType].[RequestPupilConsents]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestPupilConsents")>
  Public ReadOnly Property ServiceType_RequestPupilConsents() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads RequestPupilConsents through the null-conditional access, the same way the other
      ' flags are read.
      Return ServiceType_ServiceTypeLK?.RequestPupilConsents
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilConsents_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestPupilConsents", otherwise text key
      ' "RequestPupilConsents".
      If Not UserGetLabelDsc("ServiceType_RequestPupilConsents", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilConsents_Visible As Boolean
    Get
      ' Under UseDefault the pupil consents flag is shown in View mode even when it is False,
      ' unlike the GUID and text fields, which hide when empty.
      Select Case UserCodeCheckVisibility("ServiceType_RequestPupilConsents")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request Share Info
  ''' ReadOnly [tblServiceType].[RequestShareInfo]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestShareInfo")>
  Public ReadOnly Property ServiceType_RequestShareInfo() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads RequestShareInfo from the lookup; in design mode the getter has already returned
      ' False.
      Return ServiceType_ServiceTypeLK?.RequestShareInfo
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestShareInfo_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestShareInfo", otherwise text key "RequestShareInfo" with
      ' the literal "Request Share Info".
      If Not UserGetLabelDsc("ServiceType_RequestShareInfo", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestShareInfo_Visible As Boolean
    Get
      ' Hidden and Visible from the hook are final, any unrecognised result gives False, and
      ' UseDefault gives True.
      Select Case UserCodeCheckVisibility("ServiceType_RequestShareInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request Ethnicity
  ''' ReadOnly [tblServiceType].[RequestEthnicity]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestEthnicity")>
  Public ReadOnly Property ServiceType_RequestEthnicity() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads RequestEthnicity through the same null-conditional access as the other request
      ' flags.
      Return ServiceType_ServiceTypeLK?.RequestEthnicity
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestEthnicity_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestEthnicity", otherwise text key "RequestEthnicity".
      If Not UserGetLabelDsc("ServiceType_RequestEthnicity", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestEthnicity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_RequestEthnicity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' As with the other boolean flags, the View mode test adds no condition, so UseDefault
          ' shows the ethnicity flag in every mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request FSM
  ''' ReadOnly [tblServiceType].[RequestFSM]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestFSM")>
  Public ReadOnly Property ServiceType_RequestFSM() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads the RequestFSM flag as named on the lookup.
      Return ServiceType_ServiceTypeLK?.RequestFSM
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestFSM_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestFSM"; the fallback text key "RequestFSM" and the literal
      ' "Request FSM" keep the name as it stands.
      If Not UserGetLabelDsc("ServiceType_RequestFSM", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestFSM_Visible As Boolean
    Get
      ' Visibility for the RequestFSM flag, decided by the hook first; UseDefault gives True.
      Select Case UserCodeCheckVisibility("ServiceType_RequestFSM")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request LAC
  ''' ReadOnly [tblServiceType].[RequestLAC]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestLAC")>
  Public ReadOnly Property ServiceType_RequestLAC() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads the RequestLAC flag from the lookup, or False in design mode.
      Return ServiceType_ServiceTypeLK?.RequestLAC
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestLAC_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestLAC", otherwise text key "RequestLAC" with the literal
      ' "Request LAC".
      If Not UserGetLabelDsc("ServiceType_RequestLAC", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestLAC_Visible As Boolean
    Get
      ' Same rule as the other request flags: only Hidden or an unrecognised hook result hides
      ' RequestLAC.
      Select Case UserCodeCheckVisibility("ServiceType_RequestLAC")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request SEN
  ''' ReadOnly [tblServiceType].[RequestSEN]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestSEN")>
  Public ReadOnly Property ServiceType_RequestSEN() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads the RequestSEN flag from the lookup, or False in design mode.
      Return ServiceType_ServiceTypeLK?.RequestSEN
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSEN_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestSEN", otherwise text key "RequestSEN" with the literal
      ' "Request SEN".
      If Not UserGetLabelDsc("ServiceType_RequestSEN", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestSEN", "Request SEN")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSEN_Visible As Boolean
    Get
      ' Visibility for RequestSEN; the flag's own value never affects the result.
      Select Case UserCodeCheckVisibility("ServiceType_RequestSEN")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request Pupil School
  ''' ReadOnly [tblServiceType].[RequestPupilSchool]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestPupilSchool")>
  Public ReadOnly Property ServiceType_RequestPupilSchool() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads RequestPupilSchool from the lookup through the null-conditional access.
      Return ServiceType_ServiceTypeLK?.RequestPupilSchool
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilSchool_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestPupilSchool", otherwise text key "RequestPupilSchool".
      If Not UserGetLabelDsc("ServiceType_RequestPupilSchool", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestPupilSchool", "Request Pupil School")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilSchool_Visible As Boolean
    Get
      ' Under UseDefault the pupil school flag is shown whether the form is in View mode or not.
      Select Case UserCodeCheckVisibility("ServiceType_RequestPupilSchool")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request Has Been In Care
  ''' ReadOnly [tblServiceType].[RequestHasBeenInCare]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestHasBeenInCare")>
  Public ReadOnly Property ServiceType_RequestHasBeenInCare() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads RequestHasBeenInCare from the lookup, or False in design mode.
      Return ServiceType_ServiceTypeLK?.RequestHasBeenInCare
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestHasBeenInCare_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestHasBeenInCare", otherwise text key "RequestHasBeenInCare"
      ' with the literal "Request Has Been In Care".
      If Not UserGetLabelDsc("ServiceType_RequestHasBeenInCare", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestHasBeenInCare", "Request Has Been In Care")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestHasBeenInCare_Visible As Boolean
    Get
      ' Only the hook can hide this flag; UseDefault gives True for both True and False values.
      Select Case UserCodeCheckVisibility("ServiceType_RequestHasBeenInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request Is Carer
  ''' ReadOnly [tblServiceType].[RequestIsCarer]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestIsCarer")>
  Public ReadOnly Property ServiceType_RequestIsCarer() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads RequestIsCarer from the same lookup as the other flags.
      Return ServiceType_ServiceTypeLK?.RequestIsCarer
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestIsCarer_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestIsCarer", otherwise text key "RequestIsCarer".
      If Not UserGetLabelDsc("ServiceType_RequestIsCarer", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestIsCarer", "Request Is Carer")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestIsCarer_Visible As Boolean
    Get
      ' The is-carer flag follows the boolean default: shown under UseDefault in every view mode.
      Select Case UserCodeCheckVisibility("ServiceType_RequestIsCarer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request Interest
  ''' ReadOnly [tblServiceType].[RequestInterest]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestInterest")>
  Public ReadOnly Property ServiceType_RequestInterest() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads RequestInterest from the lookup, or False in design mode.
      Return ServiceType_ServiceTypeLK?.RequestInterest
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestInterest_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestInterest", otherwise text key "RequestInterest" with the
      ' literal "Request Interest".
      If Not UserGetLabelDsc("ServiceType_RequestInterest", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestInterest", "Request Interest")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestInterest_Visible As Boolean
    Get
      ' Hidden and Visible from the hook are final; UseDefault gives True regardless of the
      ' interest flag.
      Select Case UserCodeCheckVisibility("ServiceType_RequestInterest")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Request Nationality
  ''' ReadOnly [tblServiceType].[RequestNationality]
  ''' </summary>
  <VSEditor("tblServiceType", "RequestNationality")>
  Public ReadOnly Property ServiceType_RequestNationality() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads RequestNationality through the null-conditional access.
      Return ServiceType_ServiceTypeLK?.RequestNationality
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestNationality_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_RequestNationality", otherwise text key "RequestNationality".
      If Not UserGetLabelDsc("ServiceType_RequestNationality", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("RequestNationality", "Request Nationality")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestNationality_Visible As Boolean
    Get
      ' The nationality flag, like every boolean flag here, is hidden only by the hook.
      Select Case UserCodeCheckVisibility("ServiceType_RequestNationality")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' String value : Delegate Type 1
  ''' ReadOnly [tblServiceType].[DelegateType1]
  ''' </summary>
  <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType1() As String
    Get
      ' In design mode the getter returns a fixed non-empty literal, so under UseDefault the View
      ' mode emptiness check does not hide DelegateType1 at design time.
      If Bootstrapper.isDesignMode Then
        Return "(DelegateType1 Value)"
      End If
      ' The VSEditor attribute above records MaxLength 50 for this column; the getter returns the
      ' lookup's string as read, or Nothing when the lookup is Nothing.
      Return ServiceType_ServiceTypeLK?.DelegateType1
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType1_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_DelegateType1", otherwise text key "DelegateType1" with the
      ' literal "Delegate Type 1".
      If Not UserGetLabelDsc("ServiceType_DelegateType1", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("DelegateType1", "Delegate Type 1")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
    Get
      ' Visibility for the first delegate type; the hook decides first, then the text-field rule
      ' applies.
      Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' With UseDefault in View mode, Nothing or "" hides the field. A value made only of a
            ' space is not equal to "" and stays visible.
            If ServiceType_DelegateType1 = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' String value : Delegate Type 2
  ''' ReadOnly [tblServiceType].[DelegateType2]
  ''' </summary>
  <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType2() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DelegateType2 Value)"
      End If
      ' Same shape as DelegateType1: a fixed literal in design mode, otherwise the lookup's
      ' DelegateType2 or Nothing.
      Return ServiceType_ServiceTypeLK?.DelegateType2
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType2_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_DelegateType2", otherwise text key "DelegateType2".
      If Not UserGetLabelDsc("ServiceType_DelegateType2", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("DelegateType2", "Delegate Type 2")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For example, in View mode with UseDefault, a lookup holding "" for DelegateType2
            ' gives False, while any non-empty text gives True.
            If ServiceType_DelegateType2 = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' String value : Delegate Type 3
  ''' ReadOnly [tblServiceType].[DelegateType3]
  ''' </summary>
  <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType3() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DelegateType3 Value)"
      End If
      ' Reads DelegateType3 from the lookup; its VSEditor attribute also records MaxLength 50.
      Return ServiceType_ServiceTypeLK?.DelegateType3
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType3_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_DelegateType3", otherwise text key "DelegateType3" with the
      ' literal "Delegate Type 3".
      If Not UserGetLabelDsc("ServiceType_DelegateType3", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("DelegateType3", "Delegate Type 3")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Outside View mode an empty DelegateType3 is still shown; only View mode applies the
            ' emptiness check.
            If ServiceType_DelegateType3 = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' String value : Delegate Type 4
  ''' ReadOnly [tblServiceType].[DelegateType4]
  ''' </summary>
  <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType4() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DelegateType4 Value)"
      End If
      ' Reads DelegateType4 from the lookup, or a fixed literal in design mode.
      Return ServiceType_ServiceTypeLK?.DelegateType4
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType4_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_DelegateType4", otherwise text key "DelegateType4".
      If Not UserGetLabelDsc("ServiceType_DelegateType4", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("DelegateType4", "Delegate Type 4")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing lookup makes DelegateType4 Nothing, which compares equal to "" and so
            ' hides the field in View mode.
            If ServiceType_DelegateType4 = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean value : Archive
  ''' ReadOnly [tblServiceType].[Archive]
  ''' </summary>
  <VSEditor("tblServiceType", "Archive")>
  Public ReadOnly Property ServiceType_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      End If
      ' Reads the Archive flag from the lookup, or False in design mode, in the same way as the
      ' request flags.
      Return ServiceType_ServiceTypeLK?.Archive
    End Get
  End Property
  Public ReadOnly Property ServiceType_Archive_Label As String
    Get
      Dim labelResult As String = ""
      ' Override key "ServiceType_Archive"; if there is no override, the text key and the literal
      ' are both "Archive".
      If Not UserGetLabelDsc("ServiceType_Archive", labelResult) Then
        labelResult = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return labelResult
    End Get
  End Property
  Public ReadOnly Property ServiceType_Archive_Visible As Boolean
    Get
      ' Visibility for the archive flag. UseDefault shows it in every view mode whether it is set
      ' or not, so only the hook can hide it.
      Select Case UserCodeCheckVisibility("ServiceType_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region


End Class
