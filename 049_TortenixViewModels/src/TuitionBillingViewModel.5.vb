' Exposes read-only, per-field display data for a tuition billing row: each looked-up field gets a
' value property, a caption and a visibility flag, and dates and the plan type also get formatted
' text. Values come from two lookup view models, TuitionApplicant_TuitionApplicantLK and the
' cached ActivityPlan lookup. When a lookup is absent they fall back to Nothing, zero or False,
' and in design mode they return fixed samples. Captions and visibility first ask the user-code
' hooks UserGetLabelDsc and UserCodeCheckVisibility, and use the built-in text or rule only when
' the hook gives no answer. The ActivityPlan_ActivityPlanLK setter is the only member here that
' writes state: it keeps the ActivityPlan key in step with the lookup and flags the row or its
' parent collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Partial Public Class TuitionBillingViewModel
  Inherits ListModifyItemBaseViewModel

#Region " Properties "

  ''' <summary>
  ''' Every _Visible property here follows the same rule. An explicit False or True from the
  ''' user-code hook wins. Default_Value falls back to a built-in check that depends on ViewMode.
  ''' Any other enum value hides the field.
  ''' </summary>
  Public ReadOnly Property TuitionApplicant_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' VB string comparison treats Nothing as equal to "". So in Input mode the last name
            ' is hidden both when it is blank and when it is Nothing; outside Input mode it is
            ' always shown under Default_Value.
            Return If(TuitionApplicant_LastName = "", False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property TuitionApplicant_BlockAllCommunication As Boolean
    Get
      ' Design mode returns a fixed sample so the designer can render the field without a loaded
      ' applicant lookup.
      If Bootstrapper.isDesignMode Then Return False
      ' A missing applicant lookup reads as False instead of raising a null reference. The caller
      ' cannot tell that case from a contact whose stored flag is False.
      Return If(TuitionApplicant_TuitionApplicantLK Is Nothing, False, TuitionApplicant_TuitionApplicantLK.BlockAllCommunication)
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Label As String
    Get
      Dim lbl As String = ""
      ' UserGetLabelDsc fills lbl and returns True when user code supplies a caption. Only when it
      ' returns False is the text store queried, using the first argument as the key and the
      ' second as the default text.
      If Not UserGetLabelDsc("TuitionApplicant_BlockAllCommunication", lbl) Then
        lbl = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          ' Both branches return True, so under Default_Value this flag is shown in every view
          ' mode. A Boolean has no empty state to hide on, unlike the string and nullable fields.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "VenueContactName", maxLength:=100)>
  Public ReadOnly Property TuitionApplicant_VenueContactName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
      ' Returns Nothing when no applicant lookup is loaded. The Visible check below counts that as
      ' empty, the same as a blank name.
      Return If(TuitionApplicant_TuitionApplicantLK Is Nothing, Nothing, TuitionApplicant_TuitionApplicantLK.VenueContactName)
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_VenueContactName_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_VenueContactName", lbl) Then
        lbl = EnsembleViewModel.GetTextString("VenueContactName", "Venue Contact Name")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_VenueContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' In Input mode, an empty or missing contact name hides the field. For example, a
            ' lookup holding "" and no lookup at all both give False here.
            Return If(TuitionApplicant_VenueContactName = "", False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public ReadOnly Property TuitionApplicant_ServiceTypeCategory As Byte
    Get
      ' Design mode shows 1 as the sample category.
      If Bootstrapper.isDesignMode Then Return 1
      ' A missing lookup yields 0 for this Byte, because a numeric field cannot hold Nothing.
      Return If(TuitionApplicant_TuitionApplicantLK Is Nothing, 0, TuitionApplicant_TuitionApplicantLK.ServiceTypeCategory)
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("TuitionApplicant_ServiceTypeCategory", lbl) Then
        lbl = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceTypeCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          ' No emptiness test applies to this numeric field, so Default_Value shows it in every
          ' mode, even when the value is 0.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Cached lookup for the ActivityPlan key. Every ActivityPlan_ value property below reads through
  ''' this getter, so each read runs the key-versus-cache check.
  ''' </summary>
  Public Property ActivityPlan_ActivityPlanLK() As LKActivityPlanViewModel
    Get
      ' The check fires only when ActivityPlan has a value and the cache is either empty or holds
      ' a different ID, for example key B with cached plan A. The getter does not wait on the
      ' task. It returns the field as it currently stands, which may be Nothing.
      If (ActivityPlan.HasValue AndAlso (m_ActivityPlan_ActivityPlanLK Is Nothing OrElse m_ActivityPlan_ActivityPlanLK.ID <> ActivityPlan)) Then
        Task.Run(Async Function()

                 End Function)
      End If
      Return m_ActivityPlan_ActivityPlanLK

    End Get
    Set(ByVal value As LKActivityPlanViewModel)
      ' The field is stored before any test. Assigning Nothing therefore clears the cache but
      ' leaves the ActivityPlan key and both Modified flags untouched.
      m_ActivityPlan_ActivityPlanLK = value
      ' The HasValue test is needed because comparing a null ActivityPlan with an ID gives Nothing
      ' rather than True, which would skip the sync; with the test, a null key is filled in. If
      ' the lookup's ID already equals the key, nothing else happens, so re-assigning the same
      ' plan does not mark the row modified.
      If m_ActivityPlan_ActivityPlanLK IsNot Nothing AndAlso (ActivityPlan <> m_ActivityPlan_ActivityPlanLK.ID OrElse Not ActivityPlan.HasValue) Then
        ActivityPlan = m_ActivityPlan_ActivityPlanLK.ID
        ' An attached row reports the change through its parent collection's Modified flag. A
        ' detached row sets its own flag.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ActivityPlan_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      ' Reads through the getter, so DisplayName stays Nothing until a lookup is cached for the
      ' current key.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.DisplayName)
    End Get
  End Property

  <VSEditor("tblActivityPlan", "ActivityPlanDsc", maxLength:=100)>
  Public ReadOnly Property ActivityPlan_ActivityPlanDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ActivityPlanDsc Value)"
      ' Like every plan-derived value below, this returns Nothing when no lookup is cached, and
      ' the design-mode sample otherwise short-circuits the lookup.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.ActivityPlanDsc)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_ActivityPlanDsc", lbl) Then
        lbl = EnsembleViewModel.GetTextString("ActivityPlanDsc", "Activity Plan")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_ActivityPlanDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' A missing lookup gives Nothing, which compares equal to "". So in Input mode the
            ' description is hidden both when the lookup is absent and when it is blank.
            Return If(ActivityPlan_ActivityPlanDsc = "", False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityPlan", "ActivityPlanType", maxLength:=1)>
  Public ReadOnly Property ActivityPlan_ActivityPlanType As String
    Get
      ' The design-mode sample "A" maps to "Allowance" in the formatted property below.
      If Bootstrapper.isDesignMode Then Return "A"
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.ActivityPlanType)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ActivityPlanType_Formatted As String
    Get
      Dim txt As String = ""
      ' User code may supply the display text. Otherwise the one-letter code is mapped: "A" gives
      ' Allowance, "L" gives Lesson, "M" gives Misc, and Nothing or any other code gives an empty
      ' string.
      If Not UserGetFormattedValue("ActivityPlan_ActivityPlanType", txt) Then
        ' The Nothing test comes before the Select so that a missing lookup yields "" directly.
        If ActivityPlan_ActivityPlanType Is Nothing Then
          txt = ""
        Else
          Select Case ActivityPlan_ActivityPlanType
            Case "A"
              txt = "Allowance"
            Case "L"
              txt = "Lesson"
            Case "M"
              txt = "Misc"
            Case Else
              txt = ""
          End Select
        End If
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ActivityPlanType_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_ActivityPlanType", lbl) Then
        lbl = EnsembleViewModel.GetTextString("ActivityPlanType", "Activity Plan Type")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ActivityPlanType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_ActivityPlanType")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Visibility tests the raw code, not the formatted text. An unrecognised code such as
            ' "X" is therefore shown in Input mode even though its formatted text is empty.
            Return If(ActivityPlan_ActivityPlanType = "", False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityPlan", "ServiceType")>
  Public ReadOnly Property ActivityPlan_ServiceType As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' For a missing lookup, If returns Nothing typed as Guid?, so the result has no value.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.ServiceType)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ServiceType_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_ServiceType", lbl) Then
        lbl = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Nullable fields use HasValue as their emptiness test. A missing lookup or an unset
            ' ServiceType hides the field in Input mode.
            Return If(Not ActivityPlan_ServiceType.HasValue, False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityPlan", "Debtor")>
  Public ReadOnly Property ActivityPlan_Debtor As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Same pattern as ServiceType: a missing lookup gives a Guid? with no value.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.Debtor)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_Debtor_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_Debtor", lbl) Then
        lbl = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Hidden in Input mode when Debtor has no value; shown in every other mode under
            ' Default_Value.
            Return If(Not ActivityPlan_Debtor.HasValue, False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityPlan", "VenueID")>
  Public ReadOnly Property ActivityPlan_VenueID As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' A missing lookup yields a Guid? with no value.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.VenueID)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_VenueID_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_VenueID", lbl) Then
        lbl = EnsembleViewModel.GetTextString("VenueID", "Venue ID")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_VenueID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_VenueID")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Hidden in Input mode when VenueID has no value.
            Return If(Not ActivityPlan_VenueID.HasValue, False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityPlan", "StartDate")>
  Public ReadOnly Property ActivityPlan_StartDate As Date
    Get
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      ' StartDate is a non-nullable Date, so here Nothing becomes the default Date value, not a
      ' missing value. Callers see that default when no lookup is loaded.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.StartDate)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_StartDate_Formatted As String
    Get
      Dim txt As String = ""
      If Not UserGetFormattedValue("ActivityPlan_StartDate", txt) Then
        ' Formats the date as two-digit day, abbreviated month name and two-digit year, separated
        ' by hyphens, using the current UI culture's month names. Without a user override, the
        ' text is produced even for the default Date when no lookup is loaded.
        txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_StartDate)
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_StartDate_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_StartDate", lbl) Then
        lbl = EnsembleViewModel.GetTextString("StartDate", "Start Date")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Comparing with Nothing tests against the default Date. That is the value produced by
            ' a missing lookup, so that case hides the field in Input mode.
            Return If(ActivityPlan_StartDate = Nothing, False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityPlan", "EndDate")>
  Public ReadOnly Property ActivityPlan_EndDate As Date?
    Get
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      ' Unlike StartDate, EndDate is nullable, so a missing lookup and an open-ended plan both
      ' read as having no value.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.EndDate)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_EndDate_Formatted As String
    Get
      Dim txt As String = ""
      If Not UserGetFormattedValue("ActivityPlan_EndDate", txt) Then
        ' With no value, txt stays "". An open end date therefore shows blank instead of a
        ' formatted default date.
        If ActivityPlan_EndDate.HasValue Then
          txt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_EndDate)
        End If
      End If
      Return txt
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_EndDate_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_EndDate", lbl) Then
        lbl = EnsembleViewModel.GetTextString("EndDate", "End Date")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_EndDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_EndDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Hidden in Input mode when no end date is set, matching the blank formatted text.
            Return If(Not ActivityPlan_EndDate.HasValue, False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityPlan", "Activity")>
  Public ReadOnly Property ActivityPlan_Activity As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' A missing lookup yields a Guid? with no value.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.Activity)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_Activity_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_Activity", lbl) Then
        lbl = EnsembleViewModel.GetTextString("Activity", "Activity")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_Activity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_Activity")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Hidden in Input mode when Activity has no value.
            Return If(Not ActivityPlan_Activity.HasValue, False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityPlan", "PupilID")>
  Public ReadOnly Property ActivityPlan_PupilID As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' A missing lookup yields a Guid? with no value.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.PupilID)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_PupilID_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_PupilID", lbl) Then
        lbl = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Hidden in Input mode when PupilID has no value.
            Return If(Not ActivityPlan_PupilID.HasValue, False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityPlan", "GroupID")>
  Public ReadOnly Property ActivityPlan_GroupID As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' A missing lookup yields a Guid? with no value.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.GroupID)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_GroupID_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_GroupID", lbl) Then
        lbl = EnsembleViewModel.GetTextString("GroupID", "Group ID")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_GroupID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_GroupID")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Hidden in Input mode when GroupID has no value.
            Return If(Not ActivityPlan_GroupID.HasValue, False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityPlan", "ProgressPupils")>
  Public ReadOnly Property ActivityPlan_ProgressPupils As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' Nothing converts to False for a Boolean, so a missing lookup reads as False.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.ProgressPupils)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ProgressPupils_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_ProgressPupils", lbl) Then
        lbl = EnsembleViewModel.GetTextString("ProgressPupils", "Progress Pupils")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ProgressPupils_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_ProgressPupils")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Both branches return True, so under Default_Value this flag is shown in every view
            ' mode.
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityPlan", "LinkedToTerms")>
  Public ReadOnly Property ActivityPlan_LinkedToTerms As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' As with ProgressPupils, a missing lookup converts Nothing to False.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.LinkedToTerms)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_LinkedToTerms_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_LinkedToTerms", lbl) Then
        lbl = EnsembleViewModel.GetTextString("LinkedToTerms", "Linked To Terms")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_LinkedToTerms_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_LinkedToTerms")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' Both branches return True, so under Default_Value this flag is shown regardless of
            ' its value.
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivity", "ActivityDsc", maxLength:=100)>
  Public ReadOnly Property ActivityPlan_ActivityDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ActivityDsc Value)"
      ' Although the attribute names tblActivity, the value is read from the plan lookup, so it is
      ' also Nothing until a plan is cached.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.ActivityDsc)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ActivityDsc_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_ActivityDsc", lbl) Then
        ' The default caption "Activity" is also the default for ActivityPlan_Activity. Both
        ' fields show the same caption unless user code or the text store gives the two keys
        ' different texts.
        lbl = EnsembleViewModel.GetTextString("ActivityDsc", "Activity")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ActivityDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_ActivityDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.[False] : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.[True] : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default_Value
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            ' A missing lookup or a blank description hides the field in Input mode.
            Return If(ActivityPlan_ActivityDsc = "", False, True)
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblActivityGroup", "ActivityGroupDsc", maxLength:=30)>
  Public ReadOnly Property ActivityPlan_ActivityGroupDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ActivityGroupDsc Value)"
      ' Read from the plan lookup like the other values. It is Nothing when no plan is cached, and
      ' a fixed sample in design mode.
      Return If(ActivityPlan_ActivityPlanLK Is Nothing, Nothing, ActivityPlan_ActivityPlanLK.ActivityGroupDsc)
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Label As String
    Get
      Dim lbl As String = ""
      If Not UserGetLabelDsc("ActivityPlan_ActivityGroupDsc", lbl) Then
        ' The key is ActivityGroupDsc; the default text "Activity Group" is used only when both
        ' the user hook and the text store give no caption.
        lbl = EnsembleViewModel.GetTextString("ActivityGroupDsc", "Activity Group")
      End If
      Return lbl
    End Get
  End Property
#End Region
End Class
