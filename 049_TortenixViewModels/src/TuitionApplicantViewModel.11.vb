' Exposes fields of the linked invoice and activity plan lookups as read-only properties of a
' tuition applicant view model. Each field comes with a display label, and most also have a
' visibility flag and sometimes a formatted string. Values are read through the
' InvoiceTransID_DLInvoiceLK and ActivityPlan_ActivityPlanLK lookup objects with null-conditional
' access, so the nullable and string properties yield Nothing when the lookup is absent. Labels
' and formatted values ask the user hooks UserGetLabelDsc and UserGetFormattedValue first, and use
' built-in text only when a hook returns False. Setting ActivityPlan_ActivityPlanLK writes the
' chosen plan's ID back into ActivityPlan and raises a modified flag.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel
  Inherits PupilActivityViewModel
#Region " Properties "

  ''' <summary>
  ''' Every _Visible property here has the same shape. The user hook's ForceTrue or ForceFalse wins
  ''' outright, and any unexpected enum value hides the field. Under UseDefault, an empty value is
  ''' hidden only while ViewMode is View, so an empty field stays shown in every other mode where it
  ''' can be filled in.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
    Get
      ' The key is the property name without its _Visible suffix, and the matching Label and
      ' Formatted properties pass the same key for their field, so keep all of them in step when
      ' renaming.
      Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic, Nothing compares equal to "", so a missing order number is hidden
            ' the same way as an empty one.
            If InvoiceTransID_OrderNo = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)> Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
    Get
      ' Returns Nothing when no invoice lookup is loaded, otherwise the lookup's heading; the
      ' VSEditor attribute ties the value to the tblDLInvoice InvoiceHeading column with a
      ' 255-character limit.
      Return InvoiceTransID_DLInvoiceLK?.InvoiceHeading
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
    Get
      Dim label As String = ""
      ' When the user hook supplies no label, the caption comes from
      ' EnsembleViewModel.GetTextString using the column name as the key and the readable caption
      ' as the second argument; every _Label property below follows this pattern.
      If UserGetLabelDsc("InvoiceTransID_InvoiceHeading", label) = False Then label = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
      Return label
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The same View-mode rule applies here: a heading that is Nothing, or a lookup that is
            ' absent, makes the comparison with "" true and hides the field.
            If InvoiceTransID_InvoiceHeading = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblDLInvoice", "AcademicYear")> Public ReadOnly Property InvoiceTransID_AcademicYear As Guid?
    Get
      ' The result is Nothing both when the invoice lookup is missing and when the academic year
      ' itself is unset, and the visibility test below treats both cases alike.
      Return InvoiceTransID_DLInvoiceLK?.AcademicYear
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("InvoiceTransID_AcademicYear", label) = False Then label = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
      Return label
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If InvoiceTransID_AcademicYear Is Nothing Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblDLInvoice", "InvoiceType")> Public ReadOnly Property InvoiceTransID_InvoiceType As Byte?
    Get
      ' The invoice type is a numeric code stored as Byte?, and is turned into text only by
      ' InvoiceTransID_InvoiceType_Formatted.
      Return InvoiceTransID_DLInvoiceLK?.InvoiceType
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
    Get
      Dim formatted As String = ""
      ' A user-supplied formatted value takes precedence, and the built-in code table is used only
      ' when the hook returns False.
      If UserGetFormattedValue("InvoiceTransID_InvoiceType", formatted) = False Then
        ' Matching is by value, so the listed order does not matter. A stored 12 yields "Event",
        ' while an unlisted code such as 14 yields "". A Nothing type makes every comparison
        ' indeterminate, which falls through to Case Else and also gives "".
        Select Case InvoiceTransID_InvoiceType
          Case 1 : formatted = "Pupil Charge"
          Case 11 : formatted = "Audition"
          Case 12 : formatted = "Event"
          Case 13 : formatted = "Study"
          Case 15 : formatted = "Exams Sessions"
          Case 2 : formatted = "Group Membership"
          Case 3 : formatted = "Hire Charge"
          Case Else : formatted = ""
        End Select
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("InvoiceTransID_InvoiceType", label) = False Then label = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
      Return label
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Under UseDefault the invoice type is shown in every mode, because this View branch
          ' tests nothing before Return True is reached.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The getter hands back the cached lookup held in m_ActivityPlan_ActivityPlanLK. The setter is
  ''' the path that keeps the ActivityPlan foreign key in line with a newly chosen lookup.
  ''' </summary>
  Public Property ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
    Get
      ' This parses as (ActivityPlan Is Nothing) = False, so the cache is examined only when a
      ' plan ID is set.
      If ActivityPlan Is Nothing = False Then
        ' The cached lookup counts as stale when it is empty or its ID no longer equals
        ' ActivityPlan, for example after ActivityPlan was changed directly.
        If m_ActivityPlan_ActivityPlanLK Is Nothing OrElse m_ActivityPlan_ActivityPlanLK.ID <> ActivityPlan Then
          Task.Run(Async Function()
                   End Function)
        End If
      End If
      Return m_ActivityPlan_ActivityPlanLK
    End Get
    Set(value As LKActivityPlanViewModel)
      ' The field is stored before the sync check, so the getter returns the new lookup even when
      ' no key change follows.
      m_ActivityPlan_ActivityPlanLK = value
      ' The Is Nothing clause is needed because comparing an ID with a Nothing ActivityPlan gives
      ' no True result, so the first assignment would otherwise be skipped. Assigning Nothing
      ' clears the cache but leaves ActivityPlan as it was. Assigning a lookup whose ID already
      ' matches marks nothing as modified.
      If m_ActivityPlan_ActivityPlanLK IsNot Nothing AndAlso (m_ActivityPlan_ActivityPlanLK.ID <> ActivityPlan OrElse ActivityPlan Is Nothing) Then
        ActivityPlan = m_ActivityPlan_ActivityPlanLK.ID
        ' While attached, the change is flagged on ParentCollection rather than on this item, and
        ' otherwise on this item's own Modified.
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
      ' Every ActivityPlan_ property below reads through this getter, so each one reflects
      ' whatever lookup is currently cached.
      Return ActivityPlan_ActivityPlanLK?.DisplayName
    End Get
  End Property
  <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)> Public ReadOnly Property ActivityPlan_ActivityPlanDsc As String
    Get
      Return ActivityPlan_ActivityPlanLK?.ActivityPlanDsc
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("ActivityPlan_ActivityPlanDsc", label) = False Then label = EnsembleViewModel.GetTextString("ActivityPlanDsc", "Activity Plan")
      Return label
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_ActivityPlanDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing plan description compares equal to "", so in View mode it hides just as an
            ' empty description does.
            If ActivityPlan_ActivityPlanDsc = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblActivityPlan", "ActivityPlanType", MaxLength:=1)> Public ReadOnly Property ActivityPlan_ActivityPlanType As String
    Get
      ' The plan type is a one-character code (MaxLength 1), and its readable name comes from
      ' ActivityPlan_ActivityPlanType_Formatted.
      Return ActivityPlan_ActivityPlanLK?.ActivityPlanType
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_ActivityPlanType_Formatted As String
    Get
      Dim formatted As String = ""
      If UserGetFormattedValue("ActivityPlan_ActivityPlanType", formatted) = False Then
        ' For example "L" becomes "Lesson". A Nothing value equals "" in Visual Basic and falls
        ' through to Case Else, so it gives "", as does any unlisted letter.
        Select Case ActivityPlan_ActivityPlanType
          Case "A" : formatted = "Allowance"
          Case "L" : formatted = "Lesson"
          Case "M" : formatted = "Misc"
          Case Else : formatted = ""
        End Select
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_ActivityPlanType_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("ActivityPlan_ActivityPlanType", label) = False Then label = EnsembleViewModel.GetTextString("ActivityPlanType", "Activity Plan Type")
      Return label
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_ActivityPlanType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_ActivityPlanType")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ActivityPlan_ActivityPlanType = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblActivityPlan", "ServiceType")> Public ReadOnly Property ActivityPlan_ServiceType As Guid?
    Get
      ' ServiceType, Debtor, VenueID, Activity, PupilID and GroupID are all Guid? values that are
      ' Nothing when the lookup or the reference is absent; their _Visible properties hide them in
      ' View mode on that Nothing.
      Return ActivityPlan_ActivityPlanLK?.ServiceType
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_ServiceType_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("ActivityPlan_ServiceType", label) = False Then label = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
      Return label
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ActivityPlan_ServiceType Is Nothing Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblActivityPlan", "Debtor")> Public ReadOnly Property ActivityPlan_Debtor As Guid?
    Get
      Return ActivityPlan_ActivityPlanLK?.Debtor
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_Debtor_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("ActivityPlan_Debtor", label) = False Then label = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      Return label
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ActivityPlan_Debtor Is Nothing Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblActivityPlan", "VenueID")> Public ReadOnly Property ActivityPlan_VenueID As Guid?
    Get
      Return ActivityPlan_ActivityPlanLK?.VenueID
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_VenueID_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("ActivityPlan_VenueID", label) = False Then label = EnsembleViewModel.GetTextString("VenueID", "Venue ID")
      Return label
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_VenueID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_VenueID")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ActivityPlan_VenueID Is Nothing Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Unlike EndDate, this is a non-nullable Date, so an unset start is detected further down by
  ''' comparing with Date.MinValue rather than Nothing.
  ''' </summary>
  <VSEditor("tblActivityPlan", "StartDate")> Public ReadOnly Property ActivityPlan_StartDate As Date
    Get
      Return ActivityPlan_ActivityPlanLK?.StartDate
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_StartDate_Formatted As String
    Get
      Dim formatted As String = ""
      If UserGetFormattedValue("ActivityPlan_StartDate", formatted) = False Then
        ' The pattern gives a two-digit day, the month abbreviation of the current UI culture and
        ' a two-digit year, joined by hyphens, so the month text changes with the user's language.
        formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_StartDate)
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_StartDate_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("ActivityPlan_StartDate", label) = False Then label = EnsembleViewModel.GetTextString("StartDate", "Start Date")
      Return label
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Date.MinValue is taken to mean no start date, since a non-nullable Date cannot be
            ' Nothing.
            If ActivityPlan_StartDate = Date.MinValue Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblActivityPlan", "EndDate")> Public ReadOnly Property ActivityPlan_EndDate As Date?
    Get
      ' EndDate is optional, so an open-ended plan gives Nothing here.
      Return ActivityPlan_ActivityPlanLK?.EndDate
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_EndDate_Formatted As String
    Get
      Dim formatted As String = ""
      If UserGetFormattedValue("ActivityPlan_EndDate", formatted) = False Then
        ' Formatting happens only when an end date exists, so an open-ended plan shows an empty
        ' string rather than a formatted default date.
        If ActivityPlan_EndDate Is Nothing = False Then
          formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_EndDate)
        End If
      End If
      Return formatted
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_EndDate_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("ActivityPlan_EndDate", label) = False Then label = EnsembleViewModel.GetTextString("EndDate", "End Date")
      Return label
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_EndDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_EndDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a plan with no end date hides this field; in other modes it stays shown
            ' so a date can be entered.
            If ActivityPlan_EndDate Is Nothing Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblActivityPlan", "Activity")> Public ReadOnly Property ActivityPlan_Activity As Guid?
    Get
      Return ActivityPlan_ActivityPlanLK?.Activity
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_Activity_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("ActivityPlan_Activity", label) = False Then label = EnsembleViewModel.GetTextString("Activity", "Activity")
      Return label
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_Activity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_Activity")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ActivityPlan_Activity Is Nothing Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblActivityPlan", "PupilID")> Public ReadOnly Property ActivityPlan_PupilID As Guid?
    Get
      Return ActivityPlan_ActivityPlanLK?.PupilID
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_PupilID_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("ActivityPlan_PupilID", label) = False Then label = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
      Return label
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' This hides the pupil field in View mode when the plan has no pupil or the lookup is
            ' missing; the group field below uses the same rule.
            If ActivityPlan_PupilID Is Nothing Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblActivityPlan", "GroupID")> Public ReadOnly Property ActivityPlan_GroupID As Guid?
    Get
      Return ActivityPlan_ActivityPlanLK?.GroupID
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_GroupID_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("ActivityPlan_GroupID", label) = False Then label = EnsembleViewModel.GetTextString("GroupID", "Group ID")
      Return label
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_GroupID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlan_GroupID")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ActivityPlan_GroupID Is Nothing Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  <VSEditor("tblActivityPlan", "ProgressPupils")> Public ReadOnly Property ActivityPlan_ProgressPupils As Boolean
    Get
      ' ProgressPupils is a non-nullable Boolean read from the same lookup, and it comes with a
      ' label but no formatted text.
      Return ActivityPlan_ActivityPlanLK?.ProgressPupils
    End Get
  End Property
  Public ReadOnly Property ActivityPlan_ProgressPupils_Label As String
    Get
      Dim label As String = ""
      ' The caption falls back to "Progress Pupils" through GetTextString when the user hook does
      ' not supply one.
      If UserGetLabelDsc("ActivityPlan_ProgressPupils", label) = False Then label = EnsembleViewModel.GetTextString("ProgressPupils", "Progress Pupils")
      Return label
    End Get
  End Property
#End Region
End Class
