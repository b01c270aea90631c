' Exposes fields of the service type lookup held in ServiceType_ServiceTypeLK as flat, read-only
' properties of the application line view model, so a view can bind to each field without reaching
' into the lookup object. The fields come in groups that share a prefix: a value getter, a _Label
' getter and a _Visible getter, plus a _Formatted getter for BookingType. While
' Bootstrapper.isDesignMode is true, value getters return fixed placeholders. Otherwise they read
' the lookup through null propagation. Label, format and visibility getters first ask the Me.User…
' hooks and fall back to built-in rules only when a hook gives no answer. Nothing is cached, so
' every read recomputes from the lookup and ViewMode, and a change in either shows on the next
' read.
Option Strict On
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Data.SqlClient

Partial Public Class ApplicationLineViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' The _Visible getters in this class resolve visibility the same way. An explicit Hide or Show
  ''' from UserCodeCheckVisibility wins outright, and only a Null answer falls through to the
  ''' built-in rule. For this field, that rule hides it in View mode when ServiceType_Manager is
  ''' Nothing and shows it in any other mode. An unset manager therefore leaves no empty row on a
  ''' View-mode screen.
  ''' </summary>
  Public ReadOnly Property ServiceType_Manager_Visible As Boolean
    Get
      ' The key passed to the visibility hook is the full prefixed property name, the same string
      ' the label hook uses for the field.
      Select Case Me.UserCodeCheckVisibility("ServiceType_Manager")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          ' ViewMode is read on every call, so switching the view model between modes changes the
          ' result without any other update.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            If ServiceType_Manager Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      ' Reached only when the hook returns an enum value other than Hide, Show or Null, in which
      ' case the field is hidden.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The VSEditor attribute carries the tblServiceType table and AssistantManager column for this
  ''' property. The value itself is read from the lookup object, not from data stored on the line.
  ''' </summary>
  <VSEditor("tblServiceType", "AssistantManager")>
  Public ReadOnly Property ServiceType_AssistantManager As Guid?
    Get
      ' In design mode the getter returns a fixed parsed Guid without touching the lookup, so the
      ' designer gets a non-Nothing value.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' The ?. operator yields Nothing when the lookup is Nothing, and Guid? keeps that Nothing
      ' rather than substituting a default. The View-mode rule in
      ' ServiceType_AssistantManager_Visible depends on that Nothing to hide the field.
      Return ServiceType_ServiceTypeLK?.AssistantManager
    End Get
  End Property

  ''' <summary>
  ''' Label getters share this shape. Result starts empty and is handed to UserGetLabelDsc. If the
  ''' hook returns True, the value Result then holds is returned unchanged. Otherwise,
  ''' EnsembleViewModel.GetTextString is asked with the unprefixed column name as key and an English
  ''' caption as the second argument.
  ''' </summary>
  Public ReadOnly Property ServiceType_AssistantManager_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_AssistantManager", Result) = False Then
        ' The override hook is keyed by the prefixed property name, but the text lookup is keyed
        ' by the bare column name. The two lookups therefore use different keys for the same
        ' field.
        Result = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' For this field, the View-mode test is for a Nothing Guid. That happens whether the lookup
  ''' itself is missing or its AssistantManager is unset.
  ''' </summary>
  Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_AssistantManager")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            ' Is Nothing on a Guid? is true when it has no value, so a missing assistant manager
            ' hides the field only in View mode.
            If ServiceType_AssistantManager Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Unlike the Guid field, this value is collapsed to a plain Integer, so callers never see
  ''' Nothing.
  ''' </summary>
  <VSEditor("tblServiceType", "BookingType")>
  Public ReadOnly Property ServiceType_BookingType As Integer
    Get
      ' In design mode the getter returns 0, which the formatted getter shows as "Individual".
      If Bootstrapper.isDesignMode Then Return 0
      ' If(…, 0) turns the Integer? produced by ?. into an Integer, which Option Strict On
      ' requires for this return type. A missing lookup therefore reads as 0, the same as a stored
      ' 0.
      Return If(ServiceType_ServiceTypeLK?.BookingType, 0)
    End Get
  End Property

  ''' <summary>
  ''' Produces display text for the numeric booking type. The text comes either from the formatting
  ''' hook or from a fixed table.
  ''' </summary>
  Public ReadOnly Property ServiceType_BookingType_Formatted As String
    Get
      Dim Result As String = ""
      ' When UserGetFormattedValue returns True, the Select is skipped and the value Result then
      ' holds is returned. User code can therefore replace the built-in names completely,
      ' including with an empty string.
      If Me.UserGetFormattedValue("ServiceType_BookingType", Result) = False Then
        ' The mapping is fixed and is not passed through GetTextString: 0 gives "Individual", 1
        ' gives "Groups" and 2 gives "List". Any other value, for example 3 or -1, gives an empty
        ' string. Because a missing lookup reads as 0, it also formats as "Individual".
        Select Case ServiceType_BookingType
          Case 0
            Result = "Individual"
          Case 1
            Result = "Groups"
          Case 2
            Result = "List"
          Case Else
            Result = ""
        End Select
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_BookingType_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_BookingType", Result) = False Then
        ' The caption here is not altered by the formatting hook. Label and formatted text are
        ' resolved independently.
        Result = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' The View-mode rule for this field tests the number against 0, not against Nothing, because the
  ''' value getter never returns Nothing.
  ''' </summary>
  Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            ' A booking type of 0 hides the field in View mode. Both a missing lookup and a stored
            ' 0, which formats as "Individual", are hidden there. In other modes the field is
            ' shown for any value.
            If ServiceType_BookingType = 0 Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The Boolean flags from here down read the lookup the same way and share one visibility rule.
  ''' Only the column name differs.
  ''' </summary>
  <VSEditor("tblServiceType", "RequestMedicalNotes")>
  Public ReadOnly Property ServiceType_RequestMedicalNotes As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' If(…, False) merges a missing lookup with a stored False, so callers cannot tell the two
      ' apart from this property.
      Return If(ServiceType_ServiceTypeLK?.RequestMedicalNotes, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestMedicalNotes_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestMedicalNotes", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
      End If
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' For Boolean flags, the Null case yields True in View mode and in every other mode. The flag is
  ''' shown unless the hook answers Hide or returns a value outside the three handled ones. A flag
  ''' that reads False still shows.
  ''' </summary>
  Public ReadOnly Property ServiceType_RequestMedicalNotes_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestMedicalNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestSpecialAccess")>
  Public ReadOnly Property ServiceType_RequestSpecialAccess As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' As with the flag above, a missing lookup reads as False here.
      Return If(ServiceType_ServiceTypeLK?.RequestSpecialAccess, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestSpecialAccess_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestSpecialAccess", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestSpecialAccess_Visible As Boolean
    Get
      ' The visibility hook is the only way to hide this flag, since the built-in rule shows it in
      ' every mode.
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestSpecialAccess")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestPupilConsents")>
  Public ReadOnly Property ServiceType_RequestPupilConsents As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A missing lookup reads as False here as well, so the view cannot show an unknown state for
      ' this flag.
      Return If(ServiceType_ServiceTypeLK?.RequestPupilConsents, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestPupilConsents_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestPupilConsents", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestPupilConsents_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestPupilConsents")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestShareInfo")>
  Public ReadOnly Property ServiceType_RequestShareInfo As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' Reading this flag has no side effects, so a binding may call it as often as it likes.
      Return If(ServiceType_ServiceTypeLK?.RequestShareInfo, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestShareInfo_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestShareInfo", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestShareInfo_Visible As Boolean
    Get
      ' A Hide from the hook hides the flag whatever its value. Otherwise the flag is shown.
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestShareInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestEthnicity")>
  Public ReadOnly Property ServiceType_RequestEthnicity As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A missing lookup reads as False here as well.
      Return If(ServiceType_ServiceTypeLK?.RequestEthnicity, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestEthnicity_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestEthnicity", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestEthnicity_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestEthnicity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestFSM")>
  Public ReadOnly Property ServiceType_RequestFSM As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A missing lookup reads as False here as well.
      Return If(ServiceType_ServiceTypeLK?.RequestFSM, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestFSM_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestFSM", Result) = False Then
        ' The label key is the unprefixed column name, "RequestFSM", not the property name.
        Result = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestFSM_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestFSM")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestLAC")>
  Public ReadOnly Property ServiceType_RequestLAC As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A missing lookup reads as False here as well.
      Return If(ServiceType_ServiceTypeLK?.RequestLAC, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestLAC_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestLAC", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestLAC_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestLAC")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestSEN")>
  Public ReadOnly Property ServiceType_RequestSEN As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A missing lookup reads as False here as well.
      Return If(ServiceType_ServiceTypeLK?.RequestSEN, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestSEN_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestSEN", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestSEN", "Request SEN")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestSEN_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestSEN")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestPupilSchool")>
  Public ReadOnly Property ServiceType_RequestPupilSchool As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A missing lookup reads as False here as well.
      Return If(ServiceType_ServiceTypeLK?.RequestPupilSchool, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestPupilSchool_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestPupilSchool", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestPupilSchool", "Request Pupil School")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestPupilSchool_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestPupilSchool")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestHasBeenInCare")>
  Public ReadOnly Property ServiceType_RequestHasBeenInCare As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A missing lookup reads as False here as well.
      Return If(ServiceType_ServiceTypeLK?.RequestHasBeenInCare, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestHasBeenInCare_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestHasBeenInCare", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestHasBeenInCare", "Request Has Been In Care")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestHasBeenInCare_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestHasBeenInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestIsCarer")>
  Public ReadOnly Property ServiceType_RequestIsCarer As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A missing lookup reads as False here as well.
      Return If(ServiceType_ServiceTypeLK?.RequestIsCarer, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestIsCarer_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestIsCarer", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestIsCarer", "Request Is Carer")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestIsCarer_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestIsCarer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestInterest")>
  Public ReadOnly Property ServiceType_RequestInterest As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A missing lookup reads as False here as well.
      Return If(ServiceType_ServiceTypeLK?.RequestInterest, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestInterest_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestInterest", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestInterest", "Request Interest")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestInterest_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestInterest")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "RequestNationality")>
  Public ReadOnly Property ServiceType_RequestNationality As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A missing lookup reads as False here as well.
      Return If(ServiceType_ServiceTypeLK?.RequestNationality, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestNationality_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_RequestNationality", Result) = False Then
        Result = EnsembleViewModel.GetTextString("RequestNationality", "Request Nationality")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_RequestNationality_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestNationality")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' MaxLength:=50 is declared on the attribute only. This getter does not check or truncate the
  ''' value it returns.
  ''' </summary>
  <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType1 As String
    Get
      ' Design mode returns a readable placeholder that names the column, so layouts can be
      ' checked with text in place.
      If Bootstrapper.isDesignMode Then Return "(DelegateType1 Value)"
      ' There is no coalescing here. A missing lookup or an unset column yields Nothing rather
      ' than an empty string.
      Return ServiceType_ServiceTypeLK?.DelegateType1
    End Get
  End Property

  Public ReadOnly Property ServiceType_DelegateType1_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_DelegateType1", Result) = False Then
        Result = EnsembleViewModel.GetTextString("DelegateType1", "Delegate Type 1")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            ' VB's = on strings treats Nothing as equal to "". This single test therefore hides
            ' the field in View mode both when the lookup is missing and when the stored text is
            ' empty. A value made only of spaces is not equal to "" and stays visible.
            If ServiceType_DelegateType1 = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType2 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DelegateType2 Value)"
      ' Like DelegateType1, this returns Nothing when the lookup is missing.
      Return ServiceType_ServiceTypeLK?.DelegateType2
    End Get
  End Property

  Public ReadOnly Property ServiceType_DelegateType2_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_DelegateType2", Result) = False Then
        Result = EnsembleViewModel.GetTextString("DelegateType2", "Delegate Type 2")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            ' The same Nothing-or-empty test as for DelegateType1 applies, so an empty second
            ' delegate type is hidden only in View mode.
            If ServiceType_DelegateType2 = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType3 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DelegateType3 Value)"
      ' Like DelegateType1, this returns Nothing when the lookup is missing.
      Return ServiceType_ServiceTypeLK?.DelegateType3
    End Get
  End Property

  Public ReadOnly Property ServiceType_DelegateType3_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_DelegateType3", Result) = False Then
        Result = EnsembleViewModel.GetTextString("DelegateType3", "Delegate Type 3")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType3")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            ' The test hides both Nothing and "" in View mode.
            If ServiceType_DelegateType3 = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType4 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DelegateType4 Value)"
      ' Like DelegateType1, this returns Nothing when the lookup is missing.
      Return ServiceType_ServiceTypeLK?.DelegateType4
    End Get
  End Property

  Public ReadOnly Property ServiceType_DelegateType4_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_DelegateType4", Result) = False Then
        Result = EnsembleViewModel.GetTextString("DelegateType4", "Delegate Type 4")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType4")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            ' The test hides both Nothing and "" in View mode. Outside View mode the empty field
            ' remains shown.
            If ServiceType_DelegateType4 = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblServiceType", "Archive")>
  Public ReadOnly Property ServiceType_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' Archive reads as False when the lookup is missing, so a line whose lookup is absent looks
      ' unarchived through this property.
      Return If(ServiceType_ServiceTypeLK?.Archive, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_Archive_Label As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("ServiceType_Archive", Result) = False Then
        ' For this field the text key and the English caption are the same word.
        Result = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property ServiceType_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Null
          ' Like the other flags, Archive stays visible in every mode unless the hook answers Hide
          ' or returns an unhandled value.
          If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

End Class
