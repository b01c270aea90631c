' Partial members of the issue view-model that expose fields of linked lookup records
' (classification, severity, team) together with their display labels and visibility flags, plus
' UI state for issue status icons, star ratings, tabs, allocation and customer details. Lookup
' fields read through the severity and team lookup objects with null-conditional access, so a
' missing lookup yields Nothing instead of failing. Settable properties store into backing fields
' through ChangePropertyValue and raise PropertyChanged for themselves and for the computed
' properties that depend on them. CurrentIssueTeamViewModel and SelectedUser clear each other, so
' at most one allocation target stays selected after either setter runs. Customer name and number
' are looked up once from the parent collection's customer list and then kept in backing fields.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModel
   Inherits ListModifyItemBaseViewModel

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

   ''' <summary>
   ''' Visibility is decided in two stages: an explicit Hide or Show from UserCodeCheckVisibility
   ''' wins outright; only Notspecified falls back to the view mode. In View mode an empty
   ''' description hides the field, and because VB string "=" treats Nothing as "", a Nothing
   ''' description hides it too. In any other mode the field is shown so it can be filled in.
   ''' </summary>
   Public ReadOnly Property IssueClassification_IssueClassificationDsc_Visible As Boolean
      Get

         Select Case Me.UserCodeCheckVisibility("IssueClassification_IssueClassificationDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case ViewModeEnum.View
                     If Me.IssueClassification_IssueClassificationDsc = "" Then
                        Return False
                     Else
                        Return True
                     End If

                  Case Else
                     Return True

               End Select

            ' Any enum value other than the three handled above hides the field.
            Case Else
               Return False

         End Select

      End Get
   End Property

   ''' <summary>
   ''' When UserGetLabelDsc returns True, the text left in lstrDefault after the call is used as the
   ''' label; otherwise the XperiosLanguage string for "Archive" is returned. Every _Label property
   ''' in this class resolves its text this way.
   ''' </summary>
   Public ReadOnly Property IssueClassification_Archive_Label As String
      Get

         Dim lstrDefault As String = ""
         If Me.UserGetLabelDsc("IssueClassification_Archive", lstrDefault) = False Then
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
         Else
            Return lstrDefault
         End If

      End Get
   End Property

   ''' <summary>
   ''' Unlike the description fields, the Archive flag is not hidden when empty: Notspecified lands
   ''' in the inner Case Else and returns True for every view mode.
   ''' </summary>
   Public ReadOnly Property IssueClassification_Archive_Visible As Boolean
      Get

         Select Case Me.UserCodeCheckVisibility("IssueClassification_Archive")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case Else
                     Return True

               End Select

            Case Else
               Return False

         End Select

      End Get
   End Property

   ''' <summary>
   ''' At design time a fixed placeholder is returned so the designer has something to show without
   ''' data. At run time the value comes from the severity lookup object, and ?. makes it Nothing
   ''' when no severity lookup is set. That Nothing in turn hides the field in View mode through the
   ''' _Visible property below.
   ''' </summary>
   <VSEditor("tblIssueSeverity", "IssueSeverityDsc", MaxLength:=50)>
   Public ReadOnly Property IssueSeverity_IssueSeverityDsc As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(IssueSeverityDsc Value)"
         Else
            Return Me.IssueSeverity_IssueSeverityLK?.IssueSeverityDsc
         End If
      End Get
   End Property
   Public ReadOnly Property IssueSeverity_IssueSeverityDsc_Label As String
      Get

         Dim lstrDefault As String = ""
         If Me.UserGetLabelDsc("IssueSeverity_IssueSeverityDsc", lstrDefault) = False Then
            Return XperiosLanguage.GetLanguageString("IssueSeverityDsc", "Issue Severity")
         Else
            Return lstrDefault
         End If

      End Get
   End Property

   ''' <summary>
   ''' Same two-stage rule as the classification description: user code decides first, then in View
   ''' mode an empty or Nothing severity description hides the field.
   ''' </summary>
   Public ReadOnly Property IssueSeverity_IssueSeverityDsc_Visible As Boolean
      Get

         Select Case Me.UserCodeCheckVisibility("IssueSeverity_IssueSeverityDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case ViewModeEnum.View
                     If Me.IssueSeverity_IssueSeverityDsc = "" Then
                        Return False
                     Else
                        Return True
                     End If

                  Case Else
                     Return True

               End Select

            Case Else
               Return False

         End Select

      End Get
   End Property

   ''' <summary>
   ''' Reads the longer severity text from the same lookup object as IssueSeverityDsc, with its own
   ''' design-time placeholder.
   ''' </summary>
   <VSEditor("tblIssueSeverity", "IssueSeverityFullDsc", MaxLength:=1000)>
   Public ReadOnly Property IssueSeverity_IssueSeverityFullDsc As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(IssueSeverityFullDsc Value)"
         Else
            Return Me.IssueSeverity_IssueSeverityLK?.IssueSeverityFullDsc
         End If
      End Get
   End Property
   Public ReadOnly Property IssueSeverity_IssueSeverityFullDsc_Label As String
      Get

         Dim lstrDefault As String = ""
         If Me.UserGetLabelDsc("IssueSeverity_IssueSeverityFullDsc", lstrDefault) = False Then
            Return XperiosLanguage.GetLanguageString("IssueSeverityFullDsc", "Issue Severity Full")
         Else
            Return lstrDefault
         End If

      End Get
   End Property

   ''' <summary>
   ''' In View mode this is hidden whenever the severity lookup is missing, because the getter above
   ''' then returns Nothing.
   ''' </summary>
   Public ReadOnly Property IssueSeverity_IssueSeverityFullDsc_Visible As Boolean
      Get

         Select Case Me.UserCodeCheckVisibility("IssueSeverity_IssueSeverityFullDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case ViewModeEnum.View
                     If Me.IssueSeverity_IssueSeverityFullDsc = "" Then
                        Return False
                     Else
                        Return True
                     End If

                  Case Else
                     Return True

               End Select

            Case Else
               Return False

         End Select

      End Get
   End Property

   ''' <summary>
   ''' At design time 1 is returned as a sample value; otherwise the importance is read from the
   ''' severity lookup.
   ''' </summary>
   <VSEditor("tblIssueSeverity", "IssueSeverityImportance")>
   Public ReadOnly Property IssueSeverity_IssueSeverityImportance As Byte
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            Return Me.IssueSeverity_IssueSeverityLK?.IssueSeverityImportance
         End If
      End Get
   End Property
   Public ReadOnly Property IssueSeverity_IssueSeverityImportance_Label As String
      Get

         Dim lstrDefault As String = ""
         If Me.UserGetLabelDsc("IssueSeverity_IssueSeverityImportance", lstrDefault) = False Then
            Return XperiosLanguage.GetLanguageString("IssueSeverityImportance", "Issue Severity Importance")
         Else
            Return lstrDefault
         End If

      End Get
   End Property
   ''' <summary>
   ''' Numeric importance has no empty check: when user code leaves visibility unspecified it is
   ''' shown in every view mode.
   ''' </summary>
   Public ReadOnly Property IssueSeverity_IssueSeverityImportance_Visible As Boolean
      Get

         Select Case Me.UserCodeCheckVisibility("IssueSeverity_IssueSeverityImportance")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case Else
                     Return True

               End Select

            Case Else
               Return False

         End Select

      End Get
   End Property

   Public ReadOnly Property IssueSeverity_Archive_Label As String
      Get

         Dim lstrDefault As String = ""
         If Me.UserGetLabelDsc("IssueSeverity_Archive", lstrDefault) = False Then
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
         Else
            Return lstrDefault
         End If

      End Get
   End Property

   ''' <summary>
   ''' Shown in every view mode unless user code hides it.
   ''' </summary>
   Public ReadOnly Property IssueSeverity_Archive_Visible As Boolean
      Get

         Select Case Me.UserCodeCheckVisibility("IssueSeverity_Archive")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case Else
                     Return True

               End Select

            Case Else
               Return False

         End Select

      End Get
   End Property

   ''' <summary>
   ''' Team description comes from the team lookup object; it also feeds the IssueTeam_Abbrv
   ''' abbreviation further down.
   ''' </summary>
   <VSEditor("tblIssueTeam", "IssueTeamDsc", MaxLength:=30)>
   Public ReadOnly Property IssueTeam_IssueTeamDsc As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(IssueTeamDsc Value)"
         Else
            Return Me.IssueTeam_IssueTeamLK?.IssueTeamDsc
         End If
      End Get
   End Property
   Public ReadOnly Property IssueTeam_IssueTeamDsc_Label As String
      Get

         Dim lstrDefault As String = ""
         If Me.UserGetLabelDsc("IssueTeam_IssueTeamDsc", lstrDefault) = False Then
            Return XperiosLanguage.GetLanguageString("IssueTeamDsc", "Issue Team")
         Else
            Return lstrDefault
         End If

      End Get
   End Property

   ''' <summary>
   ''' Same two-stage rule: in View mode the team description is hidden when it is empty or Nothing.
   ''' </summary>
   Public ReadOnly Property IssueTeam_IssueTeamDsc_Visible As Boolean
      Get

         Select Case Me.UserCodeCheckVisibility("IssueTeam_IssueTeamDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case ViewModeEnum.View
                     If Me.IssueTeam_IssueTeamDsc = "" Then
                        Return False
                     Else
                        Return True
                     End If

                  Case Else
                     Return True

               End Select

            Case Else
               Return False

         End Select

      End Get
   End Property

   ''' <summary>
   ''' At design time False is returned; otherwise the flag is read from the team lookup.
   ''' </summary>
   <VSEditor("tblIssueTeam", "TriageTeam")>
   Public ReadOnly Property IssueTeam_TriageTeam As Boolean
      Get
         If Bootstrapper.IsDesignMode Then
            Return False
         Else
            Return Me.IssueTeam_IssueTeamLK?.TriageTeam
         End If
      End Get

   End Property
   Public ReadOnly Property IssueTeam_TriageTeam_Label As String
      Get

         Dim lstrDefault As String = ""
         If Me.UserGetLabelDsc("IssueTeam_TriageTeam", lstrDefault) = False Then
            Return XperiosLanguage.GetLanguageString("TriageTeam", "Triage Team")
         Else
            Return lstrDefault
         End If

      End Get
   End Property
   ''' <summary>
   ''' A Boolean flag has no empty state, so only user code can hide it.
   ''' </summary>
   Public ReadOnly Property IssueTeam_TriageTeam_Visible As Boolean
      Get

         Select Case Me.UserCodeCheckVisibility("IssueTeam_TriageTeam")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case Else
                     Return True

               End Select

            Case Else
               Return False

         End Select

      End Get
   End Property

   ''' <summary>
   ''' Read from the team lookup like TriageTeam, with False at design time.
   ''' </summary>
   <VSEditor("tblIssueTeam", "CRMTeam")>
   Public ReadOnly Property IssueTeam_CRMTeam As Boolean
      Get
         If Bootstrapper.IsDesignMode Then
            Return False
         Else
            Return Me.IssueTeam_IssueTeamLK?.CRMTeam
         End If
      End Get

   End Property
   Public ReadOnly Property IssueTeam_CRMTeam_Label As String
      Get

         Dim lstrDefault As String = ""
         If Me.UserGetLabelDsc("IssueTeam_CRMTeam", lstrDefault) = False Then
            Return XperiosLanguage.GetLanguageString("CRMTeam", "CRMTeam")
         Else
            Return lstrDefault
         End If

      End Get
   End Property
   ''' <summary>
   ''' Shown in every view mode unless user code hides it.
   ''' </summary>
   Public ReadOnly Property IssueTeam_CRMTeam_Visible As Boolean
      Get

         Select Case Me.UserCodeCheckVisibility("IssueTeam_CRMTeam")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case Else
                     Return True

               End Select

            Case Else
               Return False

         End Select

      End Get
   End Property

   Public ReadOnly Property IssueTeam_Archive_Label As String
      Get

         Dim lstrDefault As String = ""
         If Me.UserGetLabelDsc("IssueTeam_Archive", lstrDefault) = False Then
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
         Else
            Return lstrDefault
         End If

      End Get
   End Property

   ''' <summary>
   ''' Shown in every view mode unless user code hides it.
   ''' </summary>
   Public ReadOnly Property IssueTeam_Archive_Visible As Boolean
      Get

         Select Case Me.UserCodeCheckVisibility("IssueTeam_Archive")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case Me.ViewMode
                  Case Else
                     Return True

               End Select

            Case Else
               Return False

         End Select

      End Get
   End Property

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths


#Enable Warning BC42105 ' Function doesn't return a value on all code paths


   ''' <summary>
   ''' Setters in this class notify only when ChangePropertyValue reports that the backing field
   ''' actually changed. Here IssueForeColour is raised as well, because it is computed from this
   ''' flag and would otherwise stay stale on screen.
   ''' </summary>
   Public Property IssueReadRequired As Boolean
      Get
         Return Me.m_IssueReadRequired
      End Get
      Set(value As Boolean)
         If Me.ChangePropertyValue(Me.m_IssueReadRequired, value, "") Then
            RaisePropertyChanged("IssueReadRequired")
            RaisePropertyChanged("IssueForeColour")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Issues that still need reading get the ForegroundContrast6 text colour; all others use
   ''' ForegroundSTD.
   ''' </summary>
   Public ReadOnly Property IssueForeColour As TortenixCoreEnums.StandardColoursEnum
      Get
         If Me.IssueReadRequired = True Then
            Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast6
         Else
            Return TortenixCoreEnums.StandardColoursEnum.ForegroundSTD
         End If
      End Get
   End Property

   ''' <summary>
   ''' The inverse of NewEventTab_Visible, so the event menu and the new-event tab are never shown
   ''' together. The NewEventTab_Visible setter raises this property so bindings stay in step.
   ''' </summary>
   Public ReadOnly Property ShowIssueEventMenu As Boolean
      Get
         Return Not Me.NewEventTab_Visible
      End Get
   End Property

   ''' <summary>
   ''' Maps the single-letter IssueStatus code to an icon resource name, for example "R" to
   ''' "IssueResolved" and "C" to "IssueClosed". Any code not listed, including Nothing, gives "",
   ''' so no icon name is supplied.
   ''' </summary>
   Public ReadOnly Property IssueStatusIconPath As String
      Get

         Select Case Me.IssueStatus
            Case "H"
               Return "IssueWithHelpDesk"

            Case "U"
               Return "IssueWithUser"

            Case "R"
               Return "IssueResolved"

            Case "C"
               Return "IssueClosed"

            Case "T"
               Return "Organisation"

            Case "A"
               Return "SoftwareUpdate"

            Case "F"
               Return "FeatureRequest"

            Case "D"
               Return "InDevelopment"

            Case "W"
               Return "AwaitingDevelopment"

            Case "N"
               Return "ConsultationRequired"

            Case Else
               Return ""

         End Select

      End Get

   End Property

   ''' <summary>
   ''' Fill colour for the same status codes. Several codes share a colour, for example "R" and "F"
   ''' both use BackgroundContrast4. Unlisted codes fall back to BackgroundSTD.
   ''' </summary>
   Public ReadOnly Property IssueStatusIconFillColour As TortenixCoreEnums.StandardColoursEnum
      Get

         Select Case Me.IssueStatus
            Case "H"
               Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast2

            Case "U"
               Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast3

            Case "R"
               Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast4

            Case "C"
               Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast1

            Case "T"
               Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast4

            Case "A"
               Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast5

            Case "F"
               Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast4

            Case "D"
               Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast3

            Case "W"
               Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast2

            Case "N"
               Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast1

            Case Else
               Return TortenixCoreEnums.StandardColoursEnum.BackgroundSTD

         End Select

      End Get
   End Property

   ''' <summary>
   ''' Every branch, including Case Else, returns ForegroundExtreme, so the icon foreground is the
   ''' same for every status.
   ''' </summary>
   Public ReadOnly Property IssueStatusIconForeColour As TortenixCoreEnums.StandardColoursEnum
      Get

         Select Case Me.IssueStatus
            Case "H"
               Return TortenixCoreEnums.StandardColoursEnum.ForegroundExtreme

            Case "U"
               Return TortenixCoreEnums.StandardColoursEnum.ForegroundExtreme

            Case "R"
               Return TortenixCoreEnums.StandardColoursEnum.ForegroundExtreme

            Case "C"
               Return TortenixCoreEnums.StandardColoursEnum.ForegroundExtreme

            Case Else
               Return TortenixCoreEnums.StandardColoursEnum.ForegroundExtreme

         End Select

      End Get
   End Property

   ''' <summary>
   ''' Picks the coarsest unit that fits and shows the whole-number component for that unit. Updated
   ''' 3 days 5 hours ago gives "3 days ago". Updated 2 hours 30 minutes ago gives "2 hours ago".
   ''' Updated 45 minutes ago gives "45 minutes ago".
   ''' </summary>
   Public ReadOnly Property LastUpdatedDsc As String
      Get
         If Me.LastUpdateDateTime.AddDays(1) < Date.Now Then
            Return (Date.Now - Me.LastUpdateDateTime).Days & " days ago"
         ElseIf Me.LastUpdateDateTime.AddHours(1) < Date.Now Then
            Return (Date.Now - Me.LastUpdateDateTime).Hours & " hours ago"
         Else
            Return (Date.Now - Me.LastUpdateDateTime).Minutes & " minutes ago"
         End If
      End Get
   End Property

   ''' <summary>
   ''' The five star flags compare Rating against thresholds 1 to 5. A rating of 3 shows stars 1 to
   ''' 3 and hides 4 and 5; a rating of 0 hides all five.
   ''' </summary>
   Public ReadOnly Property Star1Visible As Boolean
      Get
         Return Me.Rating >= 1
      End Get
   End Property

   Public ReadOnly Property Star2Visible As Boolean
      Get
         Return Me.Rating >= 2
      End Get
   End Property

   Public ReadOnly Property Star3Visible As Boolean
      Get
         Return Me.Rating >= 3
      End Get
   End Property

   Public ReadOnly Property Star4Visible As Boolean
      Get
         Return Me.Rating >= 4
      End Get
   End Property

   Public ReadOnly Property Star5Visible As Boolean
      Get
         Return Me.Rating >= 5
      End Get
   End Property

   ''' <summary>
   ''' True only for status "R" or "C", the codes mapped to IssueResolved and IssueClosed above.
   ''' </summary>
   Public ReadOnly Property ResolvedVisible As Boolean
      Get
         Return Me.IssueStatus = "R" Or Me.IssueStatus = "C"
      End Get
   End Property

   ''' <summary>
   ''' A plain alias of the severity display name, with no fallback text.
   ''' </summary>
   Public ReadOnly Property IssueSeverityDsc As String
      Get
         Return Me.IssueSeverity_DisplayName
      End Get
   End Property

   Public ReadOnly Property IssueClassificationDsc As String
      Get
         ' If() with two arguments replaces only Nothing, so an empty display name is returned as
         ' "" rather than "Not Classified".
         Return If(Me.IssueClassification_DisplayName, "Not Classified")
      End Get
   End Property

   Public ReadOnly Property IssueAreaDsc As String
      Get
         Return Me.IssueArea_DisplayName
      End Get
   End Property

   Public Property IssueDetailTabIndex As Integer
      Get
         Return Me.m_IssueDetailTabIndex
      End Get
      Set(value As Integer)
         If Me.ChangePropertyValue(Me.m_IssueDetailTabIndex, value, "") Then
            RaisePropertyChanged("IssueDetailTabIndex")
         End If
      End Set
   End Property

   ''' <summary>
   ''' The setter also raises ShowIssueEventMenu, which is computed as the inverse of this flag.
   ''' </summary>
   Public Property NewEventTab_Visible As Boolean
      Get
         Return Me.m_NewEventTab_Visible
      End Get
      Set(value As Boolean)
         If Me.ChangePropertyValue(Me.m_NewEventTab_Visible, value, "") Then
            RaisePropertyChanged("NewEventTab_Visible")
            RaisePropertyChanged("ShowIssueEventMenu")
         End If
      End Set
   End Property

   Public Property AllocateIssueTab_Visible As Boolean
      Get
         Return Me.m_AllocateIssueTab_Visible
      End Get
      Set(value As Boolean)
         If Me.ChangePropertyValue(Me.m_AllocateIssueTab_Visible, value, "") Then
            RaisePropertyChanged("AllocateIssueTab_Visible")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Assigned directly without ChangePropertyValue, so replacing the collection raises no change
   ''' notification.
   ''' </summary>
   Public Property IssueEventViewModelCollection As IssueEventViewModelCollection
      Get
         Return Me._IssueEventViewModelCollection
      End Get
      Set(value As IssueEventViewModelCollection)
         Me._IssueEventViewModelCollection = value
      End Set
   End Property

   Public Property IssueTeamList As List(Of IssueTeamViewModel)
      Get
         Return Me.m_IssueTeamList
      End Get
      Set(value As List(Of IssueTeamViewModel))
         If Me.ChangePropertyValue(Me.m_IssueTeamList, value, "") Then
            RaisePropertyChanged("IssueTeamList")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Choosing a team refreshes the allocation-related visibility properties and clears
   ''' SelectedUser. Clearing it runs the SelectedUser setter with Nothing, which does not clear the
   ''' team in turn, so there is no loop. For example, picking team T while user U is selected ends
   ''' with T set and SelectedUser Nothing.
   ''' </summary>
   Public Property CurrentIssueTeamViewModel As IssueTeamViewModel
      Get
         Return Me.m_CurrentIssueTeamViewModel
      End Get
      Set(value As IssueTeamViewModel)
         If Me.ChangePropertyValue(Me.m_CurrentIssueTeamViewModel, value, "") Then
            RaisePropertyChanged("CurrentIssueTeamViewModel")
            RaisePropertyChanged("ConfirmAllocation_Visible")
            RaisePropertyChanged("AllocateToTeamMember_Visible")
            RaisePropertyChanged("AddPrivateNote_Visible")
            If value IsNot Nothing Then
               Me.SelectedUser = Nothing
            End If
         End If
      End Set
   End Property

   Public Property UserLKContactViewModelCollection As LKContactViewModelCollection
      Get
         Return Me.m_UserLKContactViewModelCollection
      End Get
      Set(value As LKContactViewModelCollection)
         If Me.ChangePropertyValue(Me.m_UserLKContactViewModelCollection, value, "") Then
            RaisePropertyChanged("UserLKContactViewModelCollection")
         End If
      End Set
   End Property

   ''' <summary>
   ''' The mirror of CurrentIssueTeamViewModel: picking a user clears the team, and it also raises
   ''' ConfirmAllocation_ToolTip. Setting Nothing leaves the team untouched, which is what lets the
   ''' two setters call each other safely.
   ''' </summary>
   Public Property SelectedUser As LKContactViewModel
      Get
         Return Me.m_SelectedUser
      End Get
      Set(value As LKContactViewModel)
         If Me.ChangePropertyValue(Me.m_SelectedUser, value, "") Then
            RaisePropertyChanged("SelectedUser")
            RaisePropertyChanged("ConfirmAllocation_Visible")
            RaisePropertyChanged("ConfirmAllocation_ToolTip")
            RaisePropertyChanged("AddPrivateNote_Visible")
            If value IsNot Nothing Then
               Me.CurrentIssueTeamViewModel = Nothing
            End If
         End If
      End Set
   End Property

   ''' <summary>
   ''' Abbreviates the full name made by joining first and last name with a space. When both are
   ''' empty, GetAbbreviation receives a single space.
   ''' </summary>
   Public ReadOnly Property AllocatedToContactID_AbbrvDsc As String
      Get
         Return Core.CoreFunctions.GetAbbreviation(Me.AllocatedToContactID_FirstName & " " & Me.AllocatedToContactID_LastName)
      End Get
   End Property

   ''' <summary>
   ''' Abbreviation of the team description, which is Nothing when no team lookup is set.
   ''' </summary>
   Public ReadOnly Property IssueTeam_Abbrv As String
      Get
         Return Core.CoreFunctions.GetAbbreviation(Me.IssueTeam_IssueTeamDsc)
      End Get
   End Property

   Public Property AllocatedMode As AllocatedModeEnum
      Get
         Return Me.m_AllocatedMode
      End Get
      Set(value As AllocatedModeEnum)
         If Me.ChangePropertyValue(Me.m_AllocatedMode, value, "") Then
            RaisePropertyChanged("AllocatedMode")
         End If
      End Set
   End Property

   ''' <summary>
   ''' The backing field is typed by SelectedTabIndexEnum, so binding it to a tab control's index
   ''' relies on the enum values matching tab positions.
   ''' </summary>
   Public Property SelectedAllocationTabIndex As SelectedTabIndexEnum
      Get
         Return Me.m_SelectedAllocationTabIndex
      End Get
      Set(value As SelectedTabIndexEnum)
         If Me.ChangePropertyValue(Me.m_SelectedAllocationTabIndex, value, "") Then
            RaisePropertyChanged("SelectedAllocationTabIndex")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Also raises EditAllocatedToContactID_VisibleAndChecked, which is computed from this flag.
   ''' </summary>
   Public Property AllocateToTeamMember_Checked As Boolean
      Get
         Return Me.m_AllocateToTeamMember_Checked
      End Get
      Set(value As Boolean)
         If Me.ChangePropertyValue(Me.m_AllocateToTeamMember_Checked, value, "") Then
            RaisePropertyChanged("AllocateToTeamMember_Checked")
            RaisePropertyChanged("EditAllocatedToContactID_VisibleAndChecked")
         End If
      End Set
   End Property

   ''' <summary>
   ''' True only when a team is selected and its filtered member list has at least one entry. The
   ''' CurrentIssueTeamViewModel setter raises this property; a later change to that team's member
   ''' list does not.
   ''' </summary>
   Public ReadOnly Property AllocateToTeamMember_Visible As Boolean
      Get
         Return Me.CurrentIssueTeamViewModel IsNot Nothing AndAlso Me.CurrentIssueTeamViewModel.IssueTeamMemberViewModelCollection.VmFilteredList.Count > 0
      End Get
   End Property

   ''' <summary>
   ''' Shown when the issue is allocated to a contact, to a team, or to both.
   ''' </summary>
   Public ReadOnly Property TeamStatus_Visible As Boolean
      Get
         Return Me.AllocatedToContactID.HasValue OrElse Me.IssueTeam.HasValue
      End Get
   End Property

   ''' <summary>
   ''' Lazily cached. The first read that finds a customer list and a CustomerID stores the matching
   ''' ContactName. If the list is not yet loaded or there is no match, the field stays Nothing and
   ''' the lookup is tried again on the next read. ParentCollection is dereferenced without a null
   ''' check, so it must be set before this property is read.
   ''' </summary>
   Public ReadOnly Property Customer_DisplayName As String
      Get
         If Me.m_Customer_DisplayName Is Nothing AndAlso Me.ParentCollection.CustomerList IsNot Nothing Then
            If Me.CustomerID.HasValue Then
               ' The HasValue check above means the nullable comparison inside the lambda always
               ' has a real ID to compare against.
               Me.m_Customer_DisplayName = Me.ParentCollection.CustomerList.Where(Function(x As LKContactModel) x.ID = Me.CustomerID).FirstOrDefault()?.ContactName
            End If
         End If
         Return Me.m_Customer_DisplayName
      End Get
   End Property

   ''' <summary>
   ''' Cached the same way as Customer_DisplayName: it stays Nothing, and is retried, until a
   ''' matching customer with a CustomerNo is found.
   ''' </summary>
   Public ReadOnly Property Customer_CustomerNo As String
      Get
         If Me.m_Customer_CustomerNo Is Nothing AndAlso Me.ParentCollection.CustomerList IsNot Nothing Then
            If Me.CustomerID.HasValue Then
               Dim lintCustomerNo As Integer? = Me.ParentCollection.CustomerList.Where(Function(x As LKContactModel) x.ID = Me.CustomerID).FirstOrDefault()?.CustomerNo
               If lintCustomerNo.HasValue Then
                  ' The number is stored as text, for example 1042 becomes "1042", so the cache
                  ' can use Nothing to mean "not yet found".
                  Me.m_Customer_CustomerNo = CStr(lintCustomerNo.Value)
               End If
            End If
         End If
         Return Me.m_Customer_CustomerNo
      End Get
   End Property

   ''' <summary>
   ''' Also raised by the CurrentIssueTeamViewModel and SelectedUser setters is
   ''' AddPrivateNote_Visible; this setter raises only the checked state itself.
   ''' </summary>
   Public Property AddPrivateNote_Checked As Boolean
      Get
         Return Me.m_AddPrivateNote_Checked
      End Get
      Set(value As Boolean)
         If Me.ChangePropertyValue(Me.m_AddPrivateNote_Checked, value, "") Then
            RaisePropertyChanged("AddPrivateNote_Checked")
         End If
      End Set
   End Property

End Class
