' Exposes the columns of the service-type lookup row that GroupViewModel resolves through
' ServiceType_ServiceTypeLK as read-only view-model properties, plus a lookup-key property that
' maps the ActivitySection ID to a row in the ActivitySectionLK list. Each service-type column has
' a value getter, a _Label getter and a _Visible getter, and BookingType also has a _Formatted
' getter. The value getters return fixed placeholders in design mode and otherwise read the row
' with null-conditional access, so a missing row yields Nothing or a default. Labels, formatting
' and visibility ask a user-code hook first (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and fall back to built-in rules only when the hook declines. The
' ActivitySection lookup caches its matched row in m_ActivitySection_ActivitySectionLK, re-scans
' when the cached ID no longer equals ActivitySection, and writes the ID back when a row is
' assigned.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Partial Public Class GroupViewModel
  Inherits RecordCardBaseViewModel(Of GroupModel)

#Region "Section/Category: %DefaultGroup1 ()"
  ''' <summary>
  ''' The VSEditor attribute carries the tblServiceType table and AssistantManager column names. The
  ''' getter below never reads them; it goes straight to the resolved lookup row.
  ''' </summary>
  <VSEditor("tblServiceType", "AssistantManager")> _
  Public ReadOnly Property ServiceType_AssistantManager As Guid?
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        ' In design mode this is a fixed, non-Nothing Guid. As a result,
        ' ServiceType_AssistantManager_Visible treats the field as filled, and the designer never
        ' touches the lookup.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' The result type is Guid?, so a missing service-type row passes Nothing straight through
      ' with no default. The Boolean and Integer getters below differ: they wrap the same access
      ' in If(..., default).
      Return Me.ServiceType_ServiceTypeLK?.AssistantManager
    End Get
  End Property
  ''' <summary>
  ''' The label resolves in two steps on every get, with nothing cached. First the user hook is
  ''' asked, keyed by the full "ServiceType_" name. Otherwise GetTextString is called with the bare
  ''' column key and a readable caption.
  ''' </summary>
  Public ReadOnly Property ServiceType_AssistantManager_Label() As String
    Get
      Const strName = "ServiceType_AssistantManager"
      Dim strValue As String = ""
      ' When the hook reports True, whatever it left in strValue is returned, even an empty
      ' string. GetTextString is then never consulted.
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
      Return strValue
    End Get
  End Property
  ''' <summary>
  ''' The hook's answer decides first: HideField and ShowField override everything. Only Default
  ''' applies the built-in rule, where Normal view mode hides an empty value and every other view
  ''' mode shows the field regardless.
  ''' </summary>
  Public ReadOnly Property ServiceType_AssistantManager_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_AssistantManager")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
            ' For example, in Normal mode with no service-type row resolved, AssistantManager is
            ' Nothing, so the field is hidden. In any other ViewMode the same empty field stays
            ' visible.
            If Me.ServiceType_AssistantManager Is Nothing Then Return False Else Return True
          End If
          Return True
      End Select
      ' This is reached only when the hook returns a CheckVisibilityEnum value other than the
      ' three handled above. Such a field is hidden.
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "BookingType")> _
  Public ReadOnly Property ServiceType_BookingType As Integer
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return 0
      End If
      ' A missing row gives 0 here rather than Nothing. ServiceType_BookingType_Formatted then
      ' renders that 0 as "Individual".
      Return If(Me.ServiceType_ServiceTypeLK?.BookingType, 0)
    End Get
  End Property
  ''' <summary>
  ''' The user hook can replace the text entirely. Otherwise a fixed number-to-caption map is used,
  ''' and any stored number outside 0 to 2 (say 5) produces an empty string rather than the number.
  ''' </summary>
  Public ReadOnly Property ServiceType_BookingType_Formatted As String
    Get
      Dim strValue As String = ""
      If UserGetFormattedValue("ServiceType_BookingType", strValue) Then
        Return strValue
      End If
      ' These captions are literal text. Unlike the labels, they do not go through
      ' EnsembleViewModel.GetTextString.
      Select Case Me.ServiceType_BookingType
        Case 0 : strValue = "Individual"
        Case 1 : strValue = "Groups"
        Case 2 : strValue = "List"
        Case Else : strValue = ""
      End Select
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_BookingType_Label() As String
    Get
      Const strName = "ServiceType_BookingType"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_BookingType_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
            ' Under Default in Normal mode, the field is hidden when the Integer equals the enum
            ' member BookingTypeEnum.Individual. Whether that agrees with the 0-to-"Individual"
            ' case in _Formatted depends on that enum's numeric values.
            If Me.ServiceType_BookingType = BookingTypeEnum.Individual Then Return False Else Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestMedicalNotes")> _
  Public ReadOnly Property ServiceType_RequestMedicalNotes As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        ' In Visual Basic, Return Nothing from a Boolean getter returns False. Design mode
        ' therefore shows the same value as a missing lookup row.
        Return Nothing
      End If
      ' If(..., False) collapses the Boolean? produced by ?. into a plain Boolean, so a service
      ' type with no resolved row reads as False.
      Return If(Me.ServiceType_ServiceTypeLK?.RequestMedicalNotes, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestMedicalNotes_Label() As String
    Get
      Const strName = "ServiceType_RequestMedicalNotes"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
      Return strValue
    End Get
  End Property
  ''' <summary>
  ''' Every Request flag follows this shape. Unlike AssistantManager, DelegateType and BookingType,
  ''' there is no emptiness test, so a False flag is still shown.
  ''' </summary>
  Public ReadOnly Property ServiceType_RequestMedicalNotes_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestMedicalNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Under Default both branches return True, so these flags are shown in every view mode.
          ' Only the user hook can hide them.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestSpecialAccess")> _
  Public ReadOnly Property ServiceType_RequestSpecialAccess As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      ' Each flag reads its own column from the same ServiceTypeLK row. Re-resolving
      ' ServiceType_ServiceTypeLK changes every one of these properties together.
      Return If(Me.ServiceType_ServiceTypeLK?.RequestSpecialAccess, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSpecialAccess_Label() As String
    Get
      Const strName = "ServiceType_RequestSpecialAccess"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSpecialAccess_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestSpecialAccess")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestPupilConsents")> _
  Public ReadOnly Property ServiceType_RequestPupilConsents As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      Return If(Me.ServiceType_ServiceTypeLK?.RequestPupilConsents, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilConsents_Label() As String
    Get
      ' The same name string goes to UserGetLabelDsc here and to UserCodeCheckVisibility in the
      ' _Visible getter. If one is changed without the other, their hook lookups no longer line
      ' up.
      Const strName = "ServiceType_RequestPupilConsents"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilConsents_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestPupilConsents")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestShareInfo")> _
  Public ReadOnly Property ServiceType_RequestShareInfo As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      Return If(Me.ServiceType_ServiceTypeLK?.RequestShareInfo, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestShareInfo_Label() As String
    Get
      Const strName = "ServiceType_RequestShareInfo"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      ' GetTextString receives a short key without the "ServiceType_" prefix. The hook above
      ' receives the prefixed name, so the two lookups use different keys for one field.
      strValue = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestShareInfo_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestShareInfo")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestEthnicity")> _
  Public ReadOnly Property ServiceType_RequestEthnicity As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      Return If(Me.ServiceType_ServiceTypeLK?.RequestEthnicity, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestEthnicity_Label() As String
    Get
      Const strName = "ServiceType_RequestEthnicity"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestEthnicity_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestEthnicity")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestFSM")> _
  Public ReadOnly Property ServiceType_RequestFSM As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      ' As with the other flags, a missing row and a stored False cannot be told apart from this
      ' value.
      Return If(Me.ServiceType_ServiceTypeLK?.RequestFSM, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestFSM_Label() As String
    Get
      Const strName = "ServiceType_RequestFSM"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestFSM_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestFSM")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestLAC")> _
  Public ReadOnly Property ServiceType_RequestLAC As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      Return If(Me.ServiceType_ServiceTypeLK?.RequestLAC, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestLAC_Label() As String
    Get
      Const strName = "ServiceType_RequestLAC"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestLAC_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestLAC")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestSEN")> _
  Public ReadOnly Property ServiceType_RequestSEN As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      ' The value is evaluated fresh on each get. Nothing here is cached, so a bound view sees the
      ' current row's column whenever it re-reads.
      Return If(Me.ServiceType_ServiceTypeLK?.RequestSEN, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSEN_Label() As String
    Get
      Const strName = "ServiceType_RequestSEN"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestSEN", "Request SEN")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSEN_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestSEN")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestPupilSchool")> _
  Public ReadOnly Property ServiceType_RequestPupilSchool As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      Return If(Me.ServiceType_ServiceTypeLK?.RequestPupilSchool, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilSchool_Label() As String
    Get
      Const strName = "ServiceType_RequestPupilSchool"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestPupilSchool", "Request Pupil School")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilSchool_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestPupilSchool")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestHasBeenInCare")> _
  Public ReadOnly Property ServiceType_RequestHasBeenInCare As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      ' This column has the same defaulting as the other flags: no resolved row means False, in
      ' design mode as well.
      Return If(Me.ServiceType_ServiceTypeLK?.RequestHasBeenInCare, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestHasBeenInCare_Label() As String
    Get
      Const strName = "ServiceType_RequestHasBeenInCare"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestHasBeenInCare", "Request Has Been In Care")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestHasBeenInCare_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestHasBeenInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestIsCarer")> _
  Public ReadOnly Property ServiceType_RequestIsCarer As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      Return If(Me.ServiceType_ServiceTypeLK?.RequestIsCarer, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestIsCarer_Label() As String
    Get
      Const strName = "ServiceType_RequestIsCarer"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestIsCarer", "Request Is Carer")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestIsCarer_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestIsCarer")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestInterest")> _
  Public ReadOnly Property ServiceType_RequestInterest As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      ' The value is read-only here. Setting the flag has to go through the lookup row itself.
      Return If(Me.ServiceType_ServiceTypeLK?.RequestInterest, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestInterest_Label() As String
    Get
      Const strName = "ServiceType_RequestInterest"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestInterest", "Request Interest")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestInterest_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestInterest")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestNationality")> _
  Public ReadOnly Property ServiceType_RequestNationality As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      ' This is the last Boolean flag read from the service-type row before the DelegateType
      ' strings.
      Return If(Me.ServiceType_ServiceTypeLK?.RequestNationality, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestNationality_Label() As String
    Get
      Const strName = "ServiceType_RequestNationality"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("RequestNationality", "Request Nationality")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestNationality_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_RequestNationality")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' MaxLength:=50 is carried only by the attribute. This read-only getter neither checks nor trims
  ''' the length.
  ''' </summary>
  <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)> _
  Public ReadOnly Property ServiceType_DelegateType1 As String
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        ' The design-mode placeholder is non-empty, so the _Visible rule below treats the field as
        ' filled while designing.
        Return "(DelegateType1 Value)"
      End If
      ' No default is applied: with no resolved row the getter returns Nothing, unlike the Boolean
      ' flags.
      Return Me.ServiceType_ServiceTypeLK?.DelegateType1
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType1_Label() As String
    Get
      Const strName = "ServiceType_DelegateType1"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("DelegateType1", "Delegate Type 1")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType1_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType1")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
            ' Visual Basic's string = treats Nothing as equal to "". So in Normal mode, a missing
            ' row and an empty DelegateType1 column both hide the field.
            If Me.ServiceType_DelegateType1 = "" Then Return False Else Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)> _
  Public ReadOnly Property ServiceType_DelegateType2 As String
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return "(DelegateType2 Value)"
      End If
      Return Me.ServiceType_ServiceTypeLK?.DelegateType2
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType2_Label() As String
    Get
      Const strName = "ServiceType_DelegateType2"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("DelegateType2", "Delegate Type 2")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType2_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType2")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
            ' This follows the same emptiness rule as DelegateType1. Each DelegateType field is
            ' hidden on its own, so the visible ones need not be consecutive.
            If Me.ServiceType_DelegateType2 = "" Then Return False Else Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)> _
  Public ReadOnly Property ServiceType_DelegateType3 As String
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return "(DelegateType3 Value)"
      End If
      Return Me.ServiceType_ServiceTypeLK?.DelegateType3
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType3_Label() As String
    Get
      Const strName = "ServiceType_DelegateType3"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("DelegateType3", "Delegate Type 3")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType3_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType3")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
            ' For example, if DelegateType3 holds "Adult" the field shows in Normal mode; if it
            ' holds "" or no row is resolved, it is hidden.
            If Me.ServiceType_DelegateType3 = "" Then Return False Else Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)> _
  Public ReadOnly Property ServiceType_DelegateType4 As String
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return "(DelegateType4 Value)"
      End If
      Return Me.ServiceType_ServiceTypeLK?.DelegateType4
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType4_Label() As String
    Get
      Const strName = "ServiceType_DelegateType4"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      strValue = EnsembleViewModel.GetTextString("DelegateType4", "Delegate Type 4")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType4_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType4")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
            If Me.ServiceType_DelegateType4 = "" Then Return False Else Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblServiceType", "Archive")> _
  Public ReadOnly Property ServiceType_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        Return Nothing
      End If
      ' A missing row reads as False, the same value shown for a service type whose Archive column
      ' is False.
      Return If(Me.ServiceType_ServiceTypeLK?.Archive, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_Archive_Label() As String
    Get
      Const strName = "ServiceType_Archive"
      Dim strValue As String = ""
      If UserGetLabelDsc(strName, strValue) Then
        Return strValue
      End If
      ' The column key and the readable caption are the same word here.
      strValue = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return strValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_Archive_Visible() As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.HideField : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowField : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' As with the Request flags, Default shows Archive in every view mode.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region

#Region "ActivitySection_ActivitySectionLK"
  ''' <summary>
  '''  LookupKey
  ''' </summary>
  Public Property ActivitySection_ActivitySectionLK() As LKActivitySectionViewModel
    Get
      ' With no ActivitySection set, the getter returns Nothing without clearing the cache. The
      ' cached row is re-checked against the ID on the next get.
      If Me.ActivitySection Is Nothing Then Return Nothing
      ' Without a loaded ActivitySectionLK list there is nothing to scan, so Nothing is returned
      ' even if a row was cached earlier.
      If Me.ActivitySectionLK Is Nothing Then Return Nothing
      ' The cache is refilled only when it is empty or stale. For example, if the cache holds a
      ' row with ID A and ActivitySection becomes B, the list is scanned for B. If nothing
      ' matches, every later get scans again until a matching row exists.
      If m_ActivitySection_ActivitySectionLK Is Nothing OrElse m_ActivitySection_ActivitySectionLK.ID <> Me.ActivitySection Then
        ' Linear scan: the first row with a matching ID is taken, so duplicate IDs resolve to the
        ' earliest. If no row matches, the cache stays Nothing.
        m_ActivitySection_ActivitySectionLK = Nothing
        For Each obj In Me.ActivitySectionLK
          If obj.ID = Me.ActivitySection Then
            m_ActivitySection_ActivitySectionLK = obj
            Exit For
          End If
        Next
      End If
      ' The getter returns the cached row, which is either a row whose ID equals ActivitySection
      ' or Nothing.
      Return m_ActivitySection_ActivitySectionLK
    End Get
    Set(value As LKActivitySectionViewModel)
      ' The assigned row is cached unconditionally, including Nothing. Assigning Nothing leaves
      ' ActivitySection as it was, so the next get re-scans and restores the matching row.
      m_ActivitySection_ActivitySectionLK = value
      ' An unset ActivitySection makes the inequality alone not yield True, so the Is Nothing test
      ' counts a first assignment as a change.
      If m_ActivitySection_ActivitySectionLK IsNot Nothing AndAlso (Me.ActivitySection <> m_ActivitySection_ActivitySectionLK.ID Or Me.ActivitySection Is Nothing) Then
        Me.ActivitySection = m_ActivitySection_ActivitySectionLK.ID
        ' Modified is set only when the ID actually changes. Assigning the row that is already
        ' selected leaves Modified untouched.
        Me.Modified = True
      End If
    End Set
  End Property
  ''' <summary>
  ''' The display name is read through ActivitySection_ActivitySectionLK, so reading it can trigger
  ''' the cache check and list scan above.
  ''' </summary>
  Public ReadOnly Property ActivitySection_DisplayName As String
    Get
      If Bootstrapper.isDesignMode = True Then  'dont try and read db values in designmode
        ' In design mode a fixed caption is returned and no lookup list is read.
        Return "(DisplayName)"
      End If
      ' The result is Nothing when ActivitySection is unset, the list is missing, or no row has a
      ' matching ID.
      Return Me.ActivitySection_ActivitySectionLK?.DisplayName
    End Get
  End Property
#End Region

End Class
