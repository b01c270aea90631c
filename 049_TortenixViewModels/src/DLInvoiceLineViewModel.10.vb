' Exposes columns of the service type linked to an invoice line as read-only properties, each read
' from ServiceType_ServiceTypeLK through null-conditional access, so a missing lookup gives
' Nothing, zero or False instead of throwing. Most columns come as a set: the value, a _Label
' resolved first by UserGetLabelDsc and then by EnsembleViewModel.GetTextString with an English
' fallback, and a _Visible flag derived from UserCodeCheckVisibility and the current ViewMode.
' Booking type also has a _Formatted text. In design mode every value getter returns a placeholder
' before the lookup is touched. Nothing is cached, so each read evaluates the lookup again.
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel.DataAnnotations

Partial Public Class DLInvoiceLineViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' The VSEditor attribute pairs this property with the table name and column name shown. The
  ''' getter is read-only, so this class never writes the value back through here.
  ''' </summary>
  <VSEditor("tblServiceType", "DaysWaitingListInvitesOpen")>
  Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen As Byte
    Get
      ' The design-time value is 1 rather than 0, so in View mode a CheckHasValue rule still shows
      ' the field in the designer.
      If Bootstrapper.isDesignMode Then Return 1

      ' When the lookup is Nothing, the null-conditional access yields an empty Byte? and the If
      ' falls back to 0. CByte keeps both operands Byte, so the result matches the property type
      ' without a narrowing conversion.
      Return If(ServiceType_ServiceTypeLK?.DaysWaitingListInvitesOpen, CByte(0))
    End Get
  End Property
  Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Label As String
    Get
      ' Starts as the empty string. UserGetLabelDsc fills it only when it returns True; otherwise
      ' the fallback below overwrites it.
      Dim result As String = ""

      ' The per-user label lookup is keyed by NameOf the value property, so renaming the property
      ' also changes the key that any stored override must match.
      If Not UserGetLabelDsc(NameOf(ServiceType_DaysWaitingListInvitesOpen), result) Then
        ' The text key is the bare column name, without the ServiceType_ prefix. The second
        ' argument is the English text used when no translation is found.
        result = EnsembleViewModel.GetTextString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Visible As Boolean
    Get
      ' Each branch below either assigns result or returns early, so the Boolean default of False
      ' is never relied on.
      Dim result As Boolean

      ' The rule is asked for by property name on every read of this getter, so a change in the
      ' rule takes effect the next time the binding reads it.
      Select Case UserCodeCheckVisibility(NameOf(ServiceType_DaysWaitingListInvitesOpen))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        ' CheckHasValue hides an empty field only while ViewMode is View. In every other mode the
        ' field is shown even when it holds no value.
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ServiceType_DaysWaitingListInvitesOpen = 0 Then Return False
          End If

          result = True

        ' Any rule value other than the three handled above hides the field.
        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  ''' <summary>
  ''' This column carries a MaxLength of 200 in its editor attribute, unlike the flag columns.
  ''' </summary>
  <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)>
  Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
    Get
      ' The design-time text is non-empty, so the View-mode emptiness check below passes in the
      ' designer.
      If Bootstrapper.isDesignMode Then Return "(InviteOpenPeriodText Value)"

      ' Unlike the numeric columns, there is no fallback here: a missing lookup returns Nothing
      ' rather than an empty string.
      Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
    End Get
  End Property
  Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_InviteOpenPeriodText), result) Then
        result = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
    Get
      Dim result As Boolean

      ' Same three-way rule as the other _Visible properties, resolved for this column's name.
      Select Case UserCodeCheckVisibility(NameOf(ServiceType_InviteOpenPeriodText))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ServiceType_InviteOpenPeriodText = "" Then Return False
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  ''' <summary>
  ''' Manager is a nullable Guid, so "no value" here means Nothing rather than a zero or empty
  ''' string.
  ''' </summary>
  <VSEditor("tblServiceType", "Manager")>
  Public ReadOnly Property ServiceType_Manager As Guid?
    Get
      ' In design mode this returns a parsed, non-Nothing Guid, so HasValue is True and the field
      ' is not hidden by the View-mode check.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' The nullable Guid passes through unchanged. It is Nothing when either the lookup or its
      ' Manager value is absent.
      Return ServiceType_ServiceTypeLK?.Manager
    End Get
  End Property
  Public ReadOnly Property ServiceType_Manager_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_Manager), result) Then
        result = EnsembleViewModel.GetTextString("Manager", "Manager")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_Manager_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_Manager))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Emptiness for a Guid? is tested with HasValue. A present Guid is shown whatever its
            ' value.
            If Not ServiceType_Manager.HasValue Then Return False
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "AssistantManager")>
  Public ReadOnly Property ServiceType_AssistantManager As Guid?
    Get
      ' The same fixed design-time Guid is used as for Manager, so both fields behave the same in
      ' the designer.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' Nothing when the lookup is missing or AssistantManager is unset.
      Return ServiceType_ServiceTypeLK?.AssistantManager
    End Get
  End Property
  Public ReadOnly Property ServiceType_AssistantManager_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_AssistantManager), result) Then
        result = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_AssistantManager))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing assistant manager hides the field in View mode. Outside View mode the
            ' field stays visible with an empty value.
            If Not ServiceType_AssistantManager.HasValue Then Return False
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "BookingType")>
  Public ReadOnly Property ServiceType_BookingType As Integer
    Get
      ' The design-time value is 0, which in View mode hides the field under CheckHasValue, and
      ' the formatted text goes through the Select below with 0.
      If Bootstrapper.isDesignMode Then Return 0

      ' A missing lookup gives 0, the same as the design-time value.
      Return If(ServiceType_ServiceTypeLK?.BookingType, 0)
    End Get
  End Property
  ''' <summary>
  ''' Turns the numeric booking type into display text. A user-supplied formatted value takes
  ''' priority over the built-in mapping.
  ''' </summary>
  Public ReadOnly Property ServiceType_BookingType_Formatted As String
    Get
      Dim result As String = ""

      ' UserGetFormattedValue fills result and returns True when an override exists for this
      ' property name. Only on False is the built-in Select used.
      If Not UserGetFormattedValue(NameOf(ServiceType_BookingType), result) Then
        ' The Integer is compared against BookingTypeEnum members, so the text depends on those
        ' members' numeric values. For example, an Integer equal to BookingTypeEnum.Groups yields
        ' "Groups".
        Select Case ServiceType_BookingType
          Case BookingTypeEnum.Individual
            result = "Individual"
          Case BookingTypeEnum.Groups
            result = "Groups"
          Case BookingTypeEnum.List
            result = "List"
          ' Any number that matches none of the three members, including 0 from a missing lookup
          ' unless a member equals 0, yields an empty string rather than the raw number.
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

      If Not UserGetLabelDsc(NameOf(ServiceType_BookingType), result) Then
        result = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_BookingType))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The emptiness test uses the raw Integer, not the formatted text, so a non-zero value
            ' outside the enum is still shown in View mode with blank text.
            If ServiceType_BookingType = 0 Then Return False
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestMedicalNotes")>
  Public ReadOnly Property ServiceType_RequestMedicalNotes As Boolean
    Get
      ' Boolean flags default to False in design mode, the same as a missing lookup.
      If Bootstrapper.isDesignMode Then Return False

      ' If turns the empty Boolean? from a missing lookup into False, so False cannot tell "not
      ' set" apart from "no lookup".
      Return If(ServiceType_ServiceTypeLK?.RequestMedicalNotes, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestMedicalNotes_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestMedicalNotes), result) Then
        result = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestMedicalNotes_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestMedicalNotes))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          ' A Boolean has no empty state to test, so nothing happens in this View-mode block and
          ' the field is shown whether the flag is True or False.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestSpecialAccess")>
  Public ReadOnly Property ServiceType_RequestSpecialAccess As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' Same fallback as the other flags: a missing lookup reads as False.
      Return If(ServiceType_ServiceTypeLK?.RequestSpecialAccess, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSpecialAccess_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestSpecialAccess), result) Then
        result = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSpecialAccess_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestSpecialAccess))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          ' As with the other flags, CheckHasValue always ends in True here, so only Hide or an
          ' unlisted rule value can hide this field.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestPupilConsents")>
  Public ReadOnly Property ServiceType_RequestPupilConsents As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' Nothing from the lookup collapses to False through the If operator.
      Return If(ServiceType_ServiceTypeLK?.RequestPupilConsents, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilConsents_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestPupilConsents), result) Then
        result = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilConsents_Visible As Boolean
    Get
      Dim result As Boolean

      ' Visibility for this flag depends only on the rule: Show and CheckHasValue both give True.
      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestPupilConsents))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestShareInfo")>
  Public ReadOnly Property ServiceType_RequestShareInfo As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' Reads the flag from the lookup each time. There is no stored copy on this view model.
      Return If(ServiceType_ServiceTypeLK?.RequestShareInfo, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestShareInfo_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestShareInfo), result) Then
        result = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestShareInfo_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestShareInfo))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          ' The empty View-mode branch means the flag's value never affects its visibility.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestEthnicity")>
  Public ReadOnly Property ServiceType_RequestEthnicity As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' False is returned both for an unset flag and for a missing lookup.
      Return If(ServiceType_ServiceTypeLK?.RequestEthnicity, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestEthnicity_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestEthnicity), result) Then
        result = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestEthnicity_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestEthnicity))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          ' A False value is still shown in View mode, because no value test is done for flags.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestFSM")>
  Public ReadOnly Property ServiceType_RequestFSM As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' A missing lookup gives False through the If default.
      Return If(ServiceType_ServiceTypeLK?.RequestFSM, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestFSM_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestFSM), result) Then
        ' The label key is the column name. The fallback text keeps the abbreviation as it stands.
        result = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestFSM_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestFSM))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestLAC")>
  Public ReadOnly Property ServiceType_RequestLAC As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' Same null-to-False fallback as the other Request flags.
      Return If(ServiceType_ServiceTypeLK?.RequestLAC, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestLAC_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestLAC), result) Then
        ' If GetTextString finds no translation for the key, the English fallback text given here
        ' is used.
        result = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestLAC_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestLAC))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestSEN")>
  Public ReadOnly Property ServiceType_RequestSEN As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' The flag comes straight from the lookup, with False when there is no lookup.
      Return If(ServiceType_ServiceTypeLK?.RequestSEN, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSEN_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestSEN), result) Then
        result = EnsembleViewModel.GetTextString("RequestSEN", "Request SEN")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestSEN_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestSEN))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          ' CheckHasValue always shows this flag, the same as Show.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestPupilSchool")>
  Public ReadOnly Property ServiceType_RequestPupilSchool As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' Null-conditional access protects against a missing lookup. The result is False in that
      ' case.
      Return If(ServiceType_ServiceTypeLK?.RequestPupilSchool, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilSchool_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestPupilSchool), result) Then
        result = EnsembleViewModel.GetTextString("RequestPupilSchool", "Request Pupil School")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestPupilSchool_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestPupilSchool))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          ' In View mode there is nothing to test for a flag, so result is always set to True
          ' below.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestHasBeenInCare")>
  Public ReadOnly Property ServiceType_RequestHasBeenInCare As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' A missing lookup or an unset value both read as False.
      Return If(ServiceType_ServiceTypeLK?.RequestHasBeenInCare, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestHasBeenInCare_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestHasBeenInCare), result) Then
        result = EnsembleViewModel.GetTextString("RequestHasBeenInCare", "Request Has Been In Care")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestHasBeenInCare_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestHasBeenInCare))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          ' This branch shows the field regardless of the flag's value or the view mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestIsCarer")>
  Public ReadOnly Property ServiceType_RequestIsCarer As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' Falls back to False through If when ServiceType_ServiceTypeLK is Nothing.
      Return If(ServiceType_ServiceTypeLK?.RequestIsCarer, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestIsCarer_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestIsCarer), result) Then
        result = EnsembleViewModel.GetTextString("RequestIsCarer", "Request Is Carer")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestIsCarer_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestIsCarer))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          ' CheckHasValue shows this flag in every view mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestInterest")>
  Public ReadOnly Property ServiceType_RequestInterest As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' Reads the flag from the current lookup object on each access.
      Return If(ServiceType_ServiceTypeLK?.RequestInterest, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestInterest_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestInterest), result) Then
        result = EnsembleViewModel.GetTextString("RequestInterest", "Request Interest")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestInterest_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestInterest))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          ' No value check for this Boolean flag, so visibility follows the rule alone.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "RequestNationality")>
  Public ReadOnly Property ServiceType_RequestNationality As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      ' Null lookup gives False, the same as the design-time value above.
      Return If(ServiceType_ServiceTypeLK?.RequestNationality, False)
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestNationality_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_RequestNationality), result) Then
        result = EnsembleViewModel.GetTextString("RequestNationality", "Request Nationality")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_RequestNationality_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestNationality))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          ' This branch ends in True for the flag in every mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  ''' <summary>
  ''' The delegate type texts carry a MaxLength of 50 in their editor attributes, a quarter of the
  ''' invite text's limit.
  ''' </summary>
  <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType1 As String
    Get
      ' The placeholder includes the column name, so each delegate type can be told apart in the
      ' designer.
      If Bootstrapper.isDesignMode Then Return "(DelegateType1 Value)"

      ' Returns Nothing, not "", when the lookup is missing.
      Return ServiceType_ServiceTypeLK?.DelegateType1
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType1_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_DelegateType1), result) Then
        result = EnsembleViewModel.GetTextString("DelegateType1", "Delegate Type 1")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType1))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Thanks to VB string comparison, both Nothing and "" count as empty here, so the
            ' field is hidden in View mode when the lookup is missing.
            If ServiceType_DelegateType1 = "" Then Return False
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType2 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DelegateType2 Value)"

      ' Nothing when there is no lookup. Callers that need a string should allow for Nothing.
      Return ServiceType_ServiceTypeLK?.DelegateType2
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType2_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_DelegateType2), result) Then
        result = EnsembleViewModel.GetTextString("DelegateType2", "Delegate Type 2")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType2))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For example, a DelegateType2 of "Parent" stays visible in View mode, while Nothing
            ' or "" returns False here.
            If ServiceType_DelegateType2 = "" Then Return False
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType3 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DelegateType3 Value)"

      ' Passes the lookup's text through unchanged, or Nothing.
      Return ServiceType_ServiceTypeLK?.DelegateType3
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType3_Label As String
    Get
      Dim result As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_DelegateType3), result) Then
        result = EnsembleViewModel.GetTextString("DelegateType3", "Delegate Type 3")
      End If

      Return result
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
    Get
      Dim result As Boolean

      Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType3))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          result = False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          result = True

        Case TortenixCoreEnums.CheckVisibilityEnum.CheckHasValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The empty test is the same as for the other delegate type texts: Nothing and "" both
            ' hide the field in View mode.
            If ServiceType_DelegateType3 = "" Then Return False
          End If

          result = True

        Case Else
          result = False
      End Select

      Return result
    End Get
  End Property
  <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
  Public ReadOnly Property ServiceType_DelegateType4 As String
    Get
      ' The design-time placeholder follows the same pattern as the other delegate type columns.
      If Bootstrapper.isDesignMode Then Return "(DelegateType4 Value)"

      ' Nothing when ServiceType_ServiceTypeLK is Nothing.
      Return ServiceType_ServiceTypeLK?.DelegateType4
    End Get
  End Property
  Public ReadOnly Property ServiceType_DelegateType4_Label As String
    Get
      Dim result As String = ""

      ' The per-user label wins. Otherwise the fallback below supplies "Delegate Type 4" unless a
      ' translation exists for the key.
      If Not UserGetLabelDsc(NameOf(ServiceType_DelegateType4), result) Then
        result = EnsembleViewModel.GetTextString("DelegateType4", "Delegate Type 4")
      End If

      Return result
    End Get
  End Property
End Class
