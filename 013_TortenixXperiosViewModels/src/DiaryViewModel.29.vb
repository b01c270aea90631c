' Exposes diary data to a view as read-only, bindable properties, most of them read from two
' lookup objects, TuitionApplicant_TuitionApplicantLK and VenueRoom_VenueRoomLK, through
' null-conditional access so that a missing lookup yields Nothing. Each lookup field comes as a
' family: the value, a _Label, sometimes a _Formatted string, and a _Visible flag. The _Label
' getter lets UserGetLabelDsc supply the text first and otherwise falls back to XperiosLanguage
' with a default English text. The _Visible getters let UserCodeCheckVisibility decide outright
' with Hide or Show, and only on Notspecified do ViewMode and the value itself matter. When
' Bootstrapper.IsDesignMode is true, value getters return fixed literals and never touch a lookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Extensions
Imports Tortenix.Xperios.Core.Modules

Partial Public Class DiaryViewModel


   ''' <summary>
   ''' Parameterless with an empty body, so creating an instance sets nothing here and every
   ''' property starts from whatever its backing field or lookup holds.
   ''' </summary>
   Public Sub New()

   End Sub

#Region " Properties "

   ''' <summary>
   ''' Check to see if the diary can be edited/deleted etc
   ''' </summary>
   Public ReadOnly Property AllowFullEdit As Boolean
      Get
         ' Either condition alone blocks full editing: TaskResult Nothing with MadeUp False gives
         ' True, while a TaskResult with any value, or MadeUp True, gives False.
         If TaskResult.HasValue OrElse MadeUp Then
            Return False
         Else
            Return True
         End If
      End Get
   End Property

   Public Property OrgStartDateTime As Date?
      Get
         Return m_OrgStartDateTime
      End Get
      Set(value As Date?)
         ' The PropertyChanged notification depends on the Boolean that ChangePropertyValue
         ' returns, so a notification for OrgStartDateTime is raised only when that call reports
         ' True.
         If ChangePropertyValue(m_OrgStartDateTime, value) Then
            ' NameOf keeps the notified name in step with the property if it is renamed, where a
            ' string literal would silently go stale.
            RaisePropertyChanged(NameOf(OrgStartDateTime))
         End If
      End Set
   End Property



#End Region

#Region " Lookup Properties "

   Public ReadOnly Property TuitionApplicant_DOB_Visible As Boolean
      Get
         ' Hide and Show from UserCodeCheckVisibility win regardless of ViewMode or value; only
         ' Notspecified falls through to the value-based rule below.
         Select Case UserCodeCheckVisibility("TuitionApplicant_DOB")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               ' Under Notspecified, only View mode hides an empty field; every other ViewMode
               ' shows the field whether or not it has a value.
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  If Not TuitionApplicant_DOB.HasValue Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            ' Any CheckVisibilityEnum value other than the three handled above hides the field
            ' rather than showing it.
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblPupil", "SchoolYearOffset")>
   Public ReadOnly Property TuitionApplicant_SchoolYearOffset As Integer?
      Get
         ' In design mode a fixed literal is returned without reading the lookup, which may not
         ' exist there.
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            ' The null-conditional ?. returns Nothing when the lookup itself is Nothing, and the
            ' Integer? return type carries that through to the caller.
            Return TuitionApplicant_TuitionApplicantLK?.SchoolYearOffset
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Label As String
      Get
         Dim a As String = ""
         ' UserGetLabelDsc receives a and its Boolean result decides the source: on True, a is
         ' returned as it stands after the call; on False, the language lookup below fills it.
         If Not UserGetLabelDsc("TuitionApplicant_SchoolYearOffset", a) Then
            ' The language key is the bare column name without the TuitionApplicant_ prefix, while
            ' the UserGetLabelDsc key keeps the prefix, so any property that uses the same bare
            ' key gets the same translated text.
            a = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_SchoolYearOffset")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' Comparing an Integer? with 0 yields Nothing when the offset is Nothing, and If
                  ' treats that as False, so a missing offset takes the Else branch and stays
                  ' visible; only an actual 0 hides it, while 3, for example, shows.
                  If TuitionApplicant_SchoolYearOffset = 0 Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("", "TeacherFirstName", MaxLength:=30)>
   Public ReadOnly Property TuitionApplicant_TeacherFirstName As String
      Get
         If Bootstrapper.IsDesignMode Then
            ' The design-mode text names the column, so a designer can tell the bound fields
            ' apart.
            Return "(TeacherFirstName Value)"
         Else
            ' Returns Nothing when the lookup is Nothing, and also when the lookup's own
            ' TeacherFirstName is Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.TeacherFirstName
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_TeacherFirstName_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_TeacherFirstName", a) Then
            a = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_TeacherFirstName_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherFirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' In Visual Basic, comparing a Nothing string with "" gives True, so both a
                  ' missing lookup and an empty name hide the field in View mode; only a name with
                  ' at least one character shows it.
                  If TuitionApplicant_TeacherFirstName = "" Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("", "TeacherLastName", MaxLength:=30)>
   Public ReadOnly Property TuitionApplicant_TeacherLastName As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(TeacherLastName Value)"
         Else
            ' Follows the same null-conditional read as the first name, so a missing lookup
            ' returns Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.TeacherLastName
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_TeacherLastName_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_TeacherLastName", a) Then
            a = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_TeacherLastName_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherLastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' As with the first name, Nothing and "" both compare equal to "" here and hide
                  ' the field in View mode.
                  If TuitionApplicant_TeacherLastName = "" Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
   Public ReadOnly Property TuitionApplicant_ActivityRateDsc As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(ActivityRateDsc Value)"
         Else
            ' Returns the rate text from the lookup, or Nothing when the lookup is absent.
            Return TuitionApplicant_TuitionApplicantLK?.ActivityRateDsc
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_ActivityRateDsc", a) Then
            a = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityRateDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' A Nothing or empty rate description hides the field in View mode; any
                  ' non-empty text shows it.
                  If TuitionApplicant_ActivityRateDsc = "" Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblActivityRate", "PupilDuration")>
   Public ReadOnly Property TuitionApplicant_PupilDuration As Integer?
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            ' An Integer? read through ?., so a missing lookup gives Nothing rather than 0.
            Return TuitionApplicant_TuitionApplicantLK?.PupilDuration
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_PupilDuration_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_PupilDuration", a) Then
            a = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_PupilDuration_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_PupilDuration")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' Only a stored 0 hides the duration in View mode; a duration of 45 shows, and a
                  ' Nothing duration also shows, because the lifted comparison yields Nothing and
                  ' If treats that as False.
                  If TuitionApplicant_PupilDuration = 0 Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblActivityRate", "ContactTimeEquiv")>
   Public ReadOnly Property TuitionApplicant_ContactTimeEquiv As Single?
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            ' A Single? read through ?., so a missing lookup gives Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.ContactTimeEquiv
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Formatted As String
      Get
         Dim a As String = ""
         ' UserGetFormattedValue gets the first chance to supply the text; String.Format below is
         ' used only when it returns False.
         If Not UserGetFormattedValue("TuitionApplicant_ContactTimeEquiv", a) Then
            ' String.Format uses the current culture and renders a Nothing value as empty text, so
            ' 1.5 becomes "1.5" or "1,5" depending on the culture, and a missing lookup gives no
            ' digits at all.
            a = String.Format("{0}", TuitionApplicant_ContactTimeEquiv)
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_ContactTimeEquiv", a) Then
            ' The default English text is passed alongside the key, so a label always results even
            ' when no translation exists for ContactTimeEquiv.
            a = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeEquiv")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' The Single comparison hides only a value equal to 0, so 0.0 hides while 0.25
                  ' shows; a Nothing value yields a Nothing comparison, which keeps the field
                  ' visible.
                  If TuitionApplicant_ContactTimeEquiv = 0 Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblActivityRate", "BandTimeEquivType")>
   Public ReadOnly Property TuitionApplicant_BandTimeEquivType As Boolean?
      Get
         If Bootstrapper.IsDesignMode Then
            Return False
         Else
            ' A Boolean? read through ?., so a missing lookup gives Nothing, distinct from False.
            Return TuitionApplicant_TuitionApplicantLK?.BandTimeEquivType
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_BandTimeEquivType", a) Then
            a = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Visible As Boolean
      Get
         ' Unlike most fields here, no ViewMode or value check applies: under Notspecified the
         ' field shows whether the value is True, False or Nothing.
         Select Case UserCodeCheckVisibility("TuitionApplicant_BandTimeEquivType")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
   Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils As Integer?
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            ' An Integer? read through ?., so a missing lookup gives Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand1Pupils
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_ContactTimeBand1Pupils", a) Then
            a = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand1Pupils")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' Only a band count of exactly 0 hides the field in View mode; a count of 4
                  ' shows it, and so does Nothing, through the lifted comparison.
                  If TuitionApplicant_ContactTimeBand1Pupils = 0 Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
   Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration As Single?
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            ' A Single? read through ?., so a missing lookup gives Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand1Duration
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Formatted As String
      Get
         Dim a As String = ""
         If Not UserGetFormattedValue("TuitionApplicant_ContactTimeBand1Duration", a) Then
            ' The fallback uses the same String.Format call as ContactTimeEquiv, so culture and
            ' Nothing handling match: 2.5 renders with the culture's decimal separator, and
            ' Nothing renders as empty text.
            a = String.Format("{0}", TuitionApplicant_ContactTimeBand1Duration)
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_ContactTimeBand1Duration", a) Then
            a = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand1Duration")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' A duration of 0 hides the field in View mode, while 1.5 shows it; Nothing
                  ' stays visible, because the comparison yields Nothing and takes the Else
                  ' branch.
                  If TuitionApplicant_ContactTimeBand1Duration = 0 Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
   Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration As Single?
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            ' A Single? read through ?., so a missing lookup gives Nothing, exactly as for the
            ' band 1 duration.
            Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand2Duration
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Formatted As String
      Get
         Dim a As String = ""
         If Not UserGetFormattedValue("TuitionApplicant_ContactTimeBand2Duration", a) Then
            ' Formatting falls back to String.Format only when UserGetFormattedValue returns False
            ' for this field's key.
            a = String.Format("{0}", TuitionApplicant_ContactTimeBand2Duration)
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_ContactTimeBand2Duration", a) Then
            a = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand2Duration")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' Same rule as band 1: only 0 hides the field in View mode, and Nothing or any
                  ' non-zero value shows it.
                  If TuitionApplicant_ContactTimeBand2Duration = 0 Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
   Public ReadOnly Property TuitionApplicant_ActivityDsc As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(ActivityDsc Value)"
         Else
            ' Returns the activity text from the lookup, or Nothing when the lookup is absent.
            Return TuitionApplicant_TuitionApplicantLK?.ActivityDsc
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ActivityDsc_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_ActivityDsc", a) Then
            ' The default text, "Activity", is shorter than the key, so the label reads that way
            ' unless a translation or UserGetLabelDsc supplies other text.
            a = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_ActivityDsc_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' Nothing and "" both compare equal to "" here, so either hides the activity in
                  ' View mode.
                  If TuitionApplicant_ActivityDsc = "" Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("", "Area")>
   Public ReadOnly Property TuitionApplicant_Area As Guid?
      Get
         ' Design mode returns a fixed parsed Guid and never reads the lookup.
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            ' A Guid? read through ?., so a missing lookup gives Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.Area
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_Area_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_Area", a) Then
            a = XperiosLanguage.GetLanguageString("Area", "Area")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_Area_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_Area")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' The Area test checks HasValue rather than comparing with a value, so any Guid
                  ' at all shows the field and only Nothing hides it.
                  If Not TuitionApplicant_Area.HasValue Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("", "RequestedArea")>
   Public ReadOnly Property TuitionApplicant_RequestedArea As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            ' A Guid? read through ?., so a missing lookup gives Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.RequestedArea
         End If
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_RequestedArea_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("TuitionApplicant_RequestedArea", a) Then
            a = XperiosLanguage.GetLanguageString("RequestedArea", "Requested Area")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property TuitionApplicant_RequestedArea_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("TuitionApplicant_RequestedArea")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' As with Area, only a missing value hides the field in View mode; any Guid
                  ' shows it.
                  If Not TuitionApplicant_RequestedArea.HasValue Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblVenueRoom", "VenueID")>
   Public ReadOnly Property VenueRoom_VenueID As Guid
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            ' The lookup is read once into a local, so VenueRoom_VenueRoomLK is evaluated a single
            ' time for both the Nothing test and the read of VenueID.
            Dim lookup As LKVenueRoomViewModel = VenueRoom_VenueRoomLK
            If lookup Is Nothing Then
               ' The return type is a non-nullable Guid, so Return Nothing yields the type's
               ' default value rather than a null, and callers cannot tell a missing lookup apart
               ' from that default.
               Return Nothing
            Else
               Return lookup.VenueID
            End If
         End If
      End Get
   End Property

   Public ReadOnly Property VenueRoom_VenueID_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("VenueRoom_VenueID", a) Then
            a = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property VenueRoom_VenueID_Visible As Boolean
      Get
         ' Under Notspecified the venue ID shows in every ViewMode, with no value check, because a
         ' non-nullable Guid is never Nothing.
         Select Case UserCodeCheckVisibility("VenueRoom_VenueID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   <VSEditor("tblVenueRoom", "RoomDsc", MaxLength:=30)>
   Public ReadOnly Property VenueRoom_RoomDsc As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(RoomDsc Value)"
         Else
            ' Returns the room text from the lookup, or Nothing when the lookup is absent.
            Return VenueRoom_VenueRoomLK?.RoomDsc
         End If
      End Get
   End Property

   Public ReadOnly Property VenueRoom_RoomDsc_Label As String
      Get
         Dim a As String = ""
         If Not UserGetLabelDsc("VenueRoom_RoomDsc", a) Then
            ' The default text is "Room" rather than the key, RoomDsc.
            a = XperiosLanguage.GetLanguageString("RoomDsc", "Room")
         End If
         Return a
      End Get
   End Property

   Public ReadOnly Property VenueRoom_RoomDsc_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("VenueRoom_RoomDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' Nothing and "" both compare equal to "" here, so a missing room or a blank
                  ' room name hides the field in View mode.
                  If VenueRoom_RoomDsc = "" Then
                     Return False
                  Else
                     Return True
                  End If
               Else
                  Return True
               End If
            Case Else
               Return False
         End Select
      End Get
   End Property

#End Region

#Region " HelperProperty - Compare Replacement "

   ''' <summary>
   ''' Only the Teacher category counts as a teacher diary. Centre and School entries fall
   ''' under IsVenueDiary, and any other category is neither.
   ''' </summary>
   Public ReadOnly Property IsTeacherDiary As Boolean
      Get
         Return (Me.ContactCategory = XperiosEnums.ContactCategoryEnum.Teacher)
      End Get
   End Property

   ''' <summary>
   ''' Because the category sets of IsTeacherDiary and IsVenueDiary do not overlap, at most one of
   ''' the two properties is True for a given ContactCategory.
   ''' </summary>
   Public ReadOnly Property IsVenueDiary As Boolean
      Get
         ' Both Centre and School categories count as venue diaries. A new venue-related
         ' category must be added here to be included.
         Return (Me.ContactCategory = XperiosEnums.ContactCategoryEnum.Centre OrElse Me.ContactCategory = XperiosEnums.ContactCategoryEnum.School)
      End Get
   End Property

#End Region

End Class
