' Supplies the issue screen's bindable state: a private note, lookup selections for the edit
' panel, button visibility driven by issue status and mode, sentiment figures and icons,
' allocation mode and localized labels. Setters go through ChangePropertyValue and raise
' PropertyChanged only on a real change, and they also raise the names of derived read-only
' properties, which have no notification of their own. Choosing a team re-resolves the team
' member, and the member setter writes AllocatedToContactID. CalculateSentiment fills the
' sentiment values from the filtered event list, and PropertyModified recomputes the allocation
' mode and status-dependent visibilities after base processing.
Imports Azure.Storage.Blobs.Models
Imports HtmlAgilityPack
Imports SkiaSharp
Imports System
Imports System.Linq
Imports VelneNor.SDKCore
Imports VelneNor.SDK
Imports System.Net.Http


Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties-Text"
    ''' <summary>
    ''' Bound note text; PropertyChanged is raised only when ChangePropertyValue reports that the
    ''' stored value differs.
    ''' </summary>
    Public Property PrivateNote As String
        Get
            Return m_PrivateNote
        End Get
        Set(value As String)
            If ChangePropertyValue(m_PrivateNote, value) Then
                RaisePropertyChanged("PrivateNote")
            End If

        End Set
    End Property

    ''' <summary>
    ''' True once a user or a current issue team is chosen; with neither, the getter reaches End Get
    ''' and VB returns the Boolean default, False.
    ''' </summary>
    Public ReadOnly Property AddPrivateNote_Visible As Boolean
        Get

            If SelectedUser IsNot Nothing Then Return True
            If CurrentIssueTeamViewModel IsNot Nothing Then Return True

        End Get
    End Property
#End Region

#Region "Lookups"
    ''' <summary>
    ''' The reason given in the edit panel; ConfirmEdit writes it into the history event.
    ''' </summary>
    Public Property EditReason As String = ""

    ''' <summary>
    ''' The details given in the edit panel; ConfirmEdit writes them onto the issue's record.
    ''' </summary>
    Public Property Description As String = ""
    ''' <summary>
    ''' Plain auto-properties that raise no PropertyChanged, so a view only sees values already set
    ''' when it binds.
    ''' </summary>
    Public Property ModelNumber As String = ""
    Public Property HoursDiscussed As Decimal = 0
    Public Property SerialNumber As String = ""
    Public Property IssueFor As String = ""

    ''' <summary>
    ''' The classification, severity and area setters also raise Confirm_Visible, because that value
    ''' depends on these selections.
    ''' </summary>
    Public Property SelectedIssueClassificationLK As LKIssueClassificationViewModel
        Get
            Return m_SelectedIssueClassificationLK
        End Get
        Set(value As LKIssueClassificationViewModel)
            If ChangePropertyValue(m_SelectedIssueClassificationLK, value) Then
                RaisePropertyChanged("SelectedIssueClassificationLK")
                RaisePropertyChanged("Confirm_Visible")
            End If

        End Set
    End Property
    Public Property SelectedIssueSeverityLK As LKIssueSeverityViewModel
        Get
            Return m_SelectedIssueSeverityLK
        End Get
        Set(value As LKIssueSeverityViewModel)
            If ChangePropertyValue(m_SelectedIssueSeverityLK, value) Then
                RaisePropertyChanged("SelectedIssueSeverityLK")
                RaisePropertyChanged("Confirm_Visible")
            End If

        End Set
    End Property
    Public Property SelectedIssueAreaLK As LKIssueAreaViewModel
        Get
            Return m_SelectedIssueAreaLK
        End Get
        Set(value As LKIssueAreaViewModel)
            If ChangePropertyValue(m_SelectedIssueAreaLK, value) Then
                RaisePropertyChanged("SelectedIssueAreaLK")
                RaisePropertyChanged("Confirm_Visible")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Changing the team also re-picks the team member, so a member from a previous team is not
    ''' kept on the new one.
    ''' </summary>
    Public Property SelectedIssueTeamLK As LKIssueTeamViewModel
        Get
            Return m_SelectedIssueTeamLK
        End Get
        Set(value As LKIssueTeamViewModel)
            If ChangePropertyValue(m_SelectedIssueTeamLK, value) Then
                RaisePropertyChanged("SelectedIssueTeamLK")
                RaisePropertyChanged("EditAllocatedToContactID_Visible")
                RaisePropertyChanged("Confirm_Visible")



                ' Looks for the currently allocated contact among the new team's members. Example:
                ' AllocatedToContactID 42 and members 17 and 42 selects member 42. If 42 is not a
                ' member, FirstOrDefault gives Nothing; when a member was selected before, its
                ' setter then clears AllocatedToContactID.
                If SelectedIssueTeamLK IsNot Nothing AndAlso AllocatedToContactID.HasValue Then
                    SelectedIssueTeamMemberLK = SelectedIssueTeamLK.LKIssueTeamMemberViewModelList.Where(Function(x) x.UserID = AllocatedToContactID).FirstOrDefault
                Else
                    ' Without a team or an allocated contact no member can match; this also clears
                    ' AllocatedToContactID through the member setter if a member was selected.
                    SelectedIssueTeamMemberLK = Nothing
                End If


            End If

        End Set
    End Property
    ''' <summary>
    ''' Selecting a member is how the allocated contact is set in the edit panel.
    ''' </summary>
    Public Property SelectedIssueTeamMemberLK As LKIssueTeamMemberViewModel
        Get
            Return m_SelectedIssueTeamMemberLK
        End Get
        Set(value As LKIssueTeamMemberViewModel)
            If ChangePropertyValue(m_SelectedIssueTeamMemberLK, value) Then
                ' Writes the contact before raising notifications, so AllocatedToContactID_Name
                ' reads the new value; a Nothing member gives a Nothing contact.
                AllocatedToContactID = value?.UserID
                RaisePropertyChanged("SelectedIssueTeamMemberLK")
                RaisePropertyChanged("Confirm_Visible")
                RaisePropertyChanged("AllocatedToContactID_Name")
            End If

        End Set
    End Property
    ''' <summary>
    ''' Events can be added only in view mode, not while the issue is being edited.
    ''' </summary>
    Public ReadOnly Property AddIssueEvent_Visible As Boolean
        Get
            Return ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
        End Get
    End Property

    ''' <summary>
    ''' Editing needs both the AssistanceManager operation mode on the parent collection and view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property EditIssue_Visible As Boolean
        Get
            Return ParentCollection.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
        End Get
    End Property

    ''' <summary>
    ''' Hidden once the status is "C", and in edit mode.
    ''' </summary>
    Public ReadOnly Property CloseIssue_Visible As Boolean
        Get
            Return IssueStatus <> "C" AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
        End Get
    End Property
    Public ReadOnly Property ResolveIssue_Visible As Boolean
        Get
            ' Resolve is offered only for the listed status codes; for any other status the getter
            ' falls through and returns False.
            If IssueStatus = "H" OrElse IssueStatus = "T" OrElse IssueStatus = "U" OrElse IssueStatus = "W" OrElse IssueStatus = "A" OrElse IssueStatus = "D" Then
                Return ParentCollection.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

            End If
        End Get
    End Property

    ''' <summary>
    ''' Each status-change button below is hidden when the issue already has the status that the
    ''' button sets, and needs manager mode and view mode.
    ''' </summary>
    Public ReadOnly Property AwaitingRelease_Visible As Boolean
        Get

            Return IssueStatus <> "A" AndAlso ParentCollection.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

        End Get
    End Property

    Public ReadOnly Property FeatureRequest_Visible As Boolean
        Get

            Return IssueStatus <> "F" AndAlso ParentCollection.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

        End Get
    End Property

    Public ReadOnly Property Indevelopment_Visible As Boolean
        Get

            Return IssueStatus <> "D" AndAlso ParentCollection.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

        End Get
    End Property

    Public ReadOnly Property AwaitingDevelopment_Visible As Boolean
        Get

            Return IssueStatus <> "W" AndAlso ParentCollection.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

        End Get
    End Property

    Public ReadOnly Property ConsultationRequired_Visible As Boolean
        Get

            Return IssueStatus <> "N" AndAlso ParentCollection.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

        End Get
    End Property

    Public ReadOnly Property ToHelpDesk_Visible As Boolean
        Get

            ' Both "T" and "H" count as already being at the help desk, so either one hides this
            ' button.
            Return IssueStatus <> "T" AndAlso IssueStatus <> "H" AndAlso ParentCollection.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

        End Get
    End Property

    ''' <summary>
    ''' Rating chosen in the close-issue panel before it is confirmed; the setter raises
    ''' ConfirmCloseIssue_Visible, which depends on it.
    ''' </summary>
    Public Property tmpIssueRating As Double
        Get
            Return m_tmpIssueRating
        End Get
        Set(value As Double)
            If ChangePropertyValue(m_tmpIssueRating, value) Then
                RaisePropertyChanged("tmpIssueRating")
                RaisePropertyChanged("ConfirmCloseIssue_Visible")
            End If

        End Set
    End Property

    Public Property CloseIssueRating_Visible As Boolean
        Get
            Return m_CloseIssueRating_Visible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_CloseIssueRating_Visible, value) Then
                RaisePropertyChanged("CloseIssueRating_Visible")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Confirming a close needs a rating; 0 means none has been chosen yet.
    ''' </summary>
    Public ReadOnly Property ConfirmCloseIssue_Visible As Boolean
        Get

            Return tmpIssueRating <> 0

        End Get
    End Property

    Public Property InitialSentiment As Double
        Get
            Return m_InitialSentiment
        End Get
        Set(value As Double)
            If ChangePropertyValue(m_InitialSentiment, value) Then
                RaisePropertyChanged("InitialSentiment")
            End If

        End Set
    End Property
    ''' <summary>
    ''' This setter raises no notification; CalculateSentiment raises AverageSentiment and its
    ''' derived icon properties itself after it assigns the value.
    ''' </summary>
    Public Property AverageSentiment As Double
        Get
            Return _AverageSentiment
        End Get
        Set(value As Double)
            _AverageSentiment = value

        End Set
    End Property

    Public Property AverageSentiment_Visible As Boolean
        Get
            Return m_AverageSentiment_Visible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AverageSentiment_Visible, value) Then
                RaisePropertyChanged("AverageSentiment_Visible")
            End If

        End Set
    End Property


    ''' <summary>
    ''' InitialSentiment is 0 when no event has a positive sentiment, which hides the initial value.
    ''' </summary>
    Public ReadOnly Property InitialSentiment_Visible As Boolean
        Get
            Return InitialSentiment > 0
        End Get
    End Property
    ''' <summary>
    ''' Compares the first score with the average. Example: initial 70, average 60 gives tmp 10,
    ''' ArrowDown (sentiment fell); initial 50, average 53 gives tmp -3, within the 5-point band,
    ''' NoChange. Empty when the average is hidden.
    ''' </summary>
    Public ReadOnly Property AverageSentimentIconPath As String
        Get
            If AverageSentiment_Visible = True Then

                Dim tmp As Double = InitialSentiment - AverageSentiment

                If Math.Abs(tmp) <= 5 Then
                    Return "NoChange"
                ElseIf tmp > 0 Then
                    Return "ArrowDown"
                Else
                    Return "ArrowUp"
                End If

            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Bands the initial score into three colours: below 34, 34 to below 68, and 68 or more.
    ''' Example: 50 gives BackgroundContrast5; an unset 0 falls in the lowest band.
    ''' </summary>
    Public ReadOnly Property InitialSentimentIconColour As TortenixCoreEnums.StandardColoursEnum
        Get
            If InitialSentiment < 34 Then
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast3
            ElseIf InitialSentiment < 68 Then
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast5
            Else
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast1
            End If


        End Get
    End Property
    ''' <summary>
    ''' Uses the same difference and 5-point band as AverageSentimentIconPath, so the colour always
    ''' matches the arrow: a fall gets Alert2, a rise gets Success2.
    ''' </summary>
    Public ReadOnly Property AverageSentimentIconColour As TortenixCoreEnums.StandardColoursEnum
        Get
            If AverageSentiment_Visible = True Then

                Dim tmp As Double = InitialSentiment - AverageSentiment

                If Math.Abs(tmp) <= 5 Then
                    Return TortenixCoreEnums.StandardColoursEnum.ForegroundDisabled
                ElseIf tmp > 0 Then
                    Return TortenixCoreEnums.StandardColoursEnum.Alert2
                Else
                    Return TortenixCoreEnums.StandardColoursEnum.Success2
                End If

            Else
                Return TortenixCoreEnums.StandardColoursEnum.ForegroundSTD
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only moderate changes are dimmed. Example: a difference of 12 gives 0.75, while 4 or 25
    ''' gives 1; a hidden average gives 0.
    ''' </summary>
    Public ReadOnly Property AverageSentimentIconOpacity As Double
        Get
            If AverageSentiment_Visible = True Then

                Dim tmp As Double = InitialSentiment - AverageSentiment

                If Math.Abs(tmp) <= 5 Then
                    Return 1
                ElseIf Math.Abs(tmp) < 20 Then
                    Return 0.75
                Else
                    Return 1
                End If

            Else
                Return 0
            End If
        End Get
    End Property

    Public Property AverageSentimentCount As Double
        Get
            Return m_AverageSentimentCount
        End Get
        Set(value As Double)
            If ChangePropertyValue(m_AverageSentimentCount, value) Then
                RaisePropertyChanged("AverageSentimentCount")
            End If

        End Set
    End Property
#End Region

#Region "AllocationMode"
    ''' <summary>
    ''' Shows the contact's display name only when a contact is allocated; a team-only allocation
    ''' yields an empty string.
    ''' </summary>
    Public ReadOnly Property AllocatedTo_DisplayName As String
        Get
            If AllocatedToContactID.HasValue Then
                Return AllocatedToContactID_DisplayName
            Else
                Return ""
            End If


        End Get
    End Property

    ''' <summary>
    ''' Computes sentiment from events in the filtered list whose Sentiment is above 0; events with
    ''' 0 or less count as unscored and are skipped.
    ''' </summary>
    Public Sub CalculateSentiment()

        ' Sorting newest first and then taking the last element picks the earliest scored event.
        ' With no scored events the null-conditional gives Nothing, which converts to 0.
        InitialSentiment = Convert.ToDouble(Me.IssueEventViewModelCollection.VmFilteredList.Where(Function(x) x.Sentiment > 0).OrderByDescending(Function(x) x.IssueEventDateTime).LastOrDefault?.Sentiment)

        Dim tmpSentiment As Integer = 0
        Dim count As Integer = 0

        For Each itm As IssueEventViewModel In (Me.IssueEventViewModelCollection.VmFilteredList.Where(Function(x) x.Sentiment > 0))
            tmpSentiment += itm.Sentiment
            count += 1
        Next

        ' VB's / divides as floating point and Math.Round rounds a half to the even number.
        ' Example: scores 40 and 61 sum to 101, 101 / 2 = 50.5, which rounds to 50.
        Dim tmpAv As Double = If(count > 0, Math.Round(tmpSentiment / count), 0)

        ' An average of 0 (no scored events) is stored as 1, the lowest score.
        If tmpAv = 0 Then tmpAv = 1

        AverageSentiment = tmpAv
        ' A single scored event gives an average equal to the initial value, so the average is
        ' shown only from two events upward.
        AverageSentiment_Visible = If(count > 1, True, False)
        AverageSentimentCount = count

        ' Raises the properties whose setters do not notify or that derive from the new values;
        ' InitialSentiment, AverageSentiment_Visible and AverageSentimentCount notify from their
        ' own setters.
        RaisePropertyChanged("AverageSentiment")
        RaisePropertyChanged("InitialSentiment_Visible")
        RaisePropertyChanged("AverageSentimentIconPath")
        RaisePropertyChanged("AverageSentimentIconColour")
        RaisePropertyChanged("AverageSentimentIconOpacity")

    End Sub

    ''' <summary>
    ''' Maps the two optional values onto exactly one mode: team and contact give TeamUser, team
    ''' only gives Team, contact only gives UserOrTeacher, neither gives Unallocated.
    ''' </summary>
    Public Sub SetAllocationMode()
        If IssueTeam.HasValue AndAlso AllocatedToContactID.HasValue Then AllocatedMode = AllocatedModeEnum.TeamUser
        If IssueTeam.HasValue AndAlso Not AllocatedToContactID.HasValue Then AllocatedMode = AllocatedModeEnum.Team
        If Not IssueTeam.HasValue AndAlso AllocatedToContactID.HasValue Then AllocatedMode = AllocatedModeEnum.UserOrTeacher
        If Not IssueTeam.HasValue AndAlso Not AllocatedToContactID.HasValue Then AllocatedMode = AllocatedModeEnum.Unallocated
    End Sub

    ''' <summary>
    ''' Re-raises every status-dependent visibility; PropertyModified calls it when IssueStatus
    ''' changes, since those getters cannot notify themselves.
    ''' </summary>
    Private Sub RefreshVisibilities()
        RaisePropertyChanged("AllocatedToContactID_DisplayName")
        RaisePropertyChanged("AllocatedToContactID_Visible")
        RaisePropertyChanged("IssueTeam_DisplayName")
        RaisePropertyChanged("IssueTeam_Visible")
        RaisePropertyChanged("ResolveIssue_Visible")
        RaisePropertyChanged("CloseIssue_Visible")
        RaisePropertyChanged("AwaitingRelease_Visible")
        RaisePropertyChanged("FeatureRequest_Visible")
        RaisePropertyChanged("Indevelopment_Visible")
        RaisePropertyChanged("AwaitingDevelopment_Visible")
        RaisePropertyChanged("ConsultationRequired_Visible")
        RaisePropertyChanged("ToHelpDesk_Visible")
        RaisePropertyChanged("EditIssue_Visible")
    End Sub
    ''' <summary>
    ''' Re-raises the display names, descriptions and status icon values so bound views read them
    ''' again after the underlying values are replaced.
    ''' </summary>
    Friend Sub RefreshPropertyValues()
        RaisePropertyChanged("IssueClassification_DisplayName")
        RaisePropertyChanged("IssueClassificationDsc")
        RaisePropertyChanged("IssueArea_DisplayName")
        RaisePropertyChanged("IssueAreaDsc")
        RaisePropertyChanged("IssueSeverity_DisplayName")
        RaisePropertyChanged("IssueSeverityDsc")
        RaisePropertyChanged("IssueTeam_DisplayName")
        RaisePropertyChanged("LastUpdatedDsc")
        RaisePropertyChanged("AllocatedToContactID_Name")
        RaisePropertyChanged("IssueStatus_Formatted")
        RaisePropertyChanged("IssueStatusIconPath")
        RaisePropertyChanged("IssueStatusIconForeColour")
    End Sub
    ''' <summary>
    ''' Each label looks up a language string by key, falling back to the given English text. Some
    ''' keys differ from the property name, for example "Team" for AllocateToTeam_Label.
    ''' </summary>
    Public ReadOnly Property Summary_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Summary", "Summary")
        End Get
    End Property
    Public ReadOnly Property AllocateIssue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AllocateIssue_Label", "Allocate Issue")
        End Get
    End Property
    Public ReadOnly Property NewEvent_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NewEvent_Label", "New Event")

        End Get
    End Property
    Public ReadOnly Property CurrentEvents_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("CurrentEvents_Label", "Current Events")

        End Get
    End Property
    Public ReadOnly Property Classification_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Classification_Label", "Classification")
        End Get
    End Property
    Public ReadOnly Property Area_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Area", "Area")
        End Get
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property
    Public ReadOnly Property Customer_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Customer", "Customer")
        End Get
    End Property
    Public ReadOnly Property SupportRequestDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SupportRequestDetail_Label", "Support Request Detail")
        End Get
    End Property
    Public ReadOnly Property [Createdon_Label] As String
        Get
            Return XperiosLanguage.GetLanguageString("Createdon_Label", "Created on")
        End Get
    End Property



    Public ReadOnly Property Createdby_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("CreatedBy", "Created by")
        End Get
    End Property

    Public ReadOnly Property Allocated_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Allocated", "Allocated")

        End Get
    End Property
    Public ReadOnly Property Unallocated_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Unallocated", "Unallocated")
        End Get
    End Property


    Public ReadOnly Property AddEvent_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AddEvent_Label", "Add Event")
        End Get
    End Property
    Public ReadOnly Property Close_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Close", "Close")
        End Get
    End Property
    Public ReadOnly Property Save_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Save", "Save")
        End Get
    End Property
    Public ReadOnly Property GoBack_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("GoBack", "Go Back")
        End Get
    End Property
    Public ReadOnly Property Allocate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Allocate", "Allocate")
        End Get
    End Property
    Public ReadOnly Property AllocatedTo_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AllocatedTo_Label", "Allocated To")
        End Get
    End Property
    Public ReadOnly Property AllocateToTeam_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Team", "Team")
        End Get
    End Property
    Public ReadOnly Property AllocateToTeamMember_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AllocateToTeamMember_Label", "Allocate to Team Member")
        End Get
    End Property
    Public ReadOnly Property AllocateToUserOrTeacher_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AllocateToUserOrTeacher_Label", "User/Teacher")
        End Get
    End Property
    Public ReadOnly Property Filter_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Filter", "Filter")
        End Get
    End Property
    Public ReadOnly Property Cancel_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Cancel_Label", "Cancel")
        End Get
    End Property
    Public ReadOnly Property Confirm_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Confirm_Label", "Confirm")
        End Get
    End Property

    Public ReadOnly Property EditIssue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EditIssue", "Edit Issue")
        End Get
    End Property
    Public ReadOnly Property CloseIssue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("CloseIssue_Label", "Close Issue")
        End Get
    End Property
    Public ReadOnly Property ResolveIssue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ResolveIssue_Label", "Resolve Issue")
        End Get
    End Property
    ''' <summary>
    ''' Describes what confirming the allocation will do, based on the open tab. Example: Team tab,
    ''' team "Support", member box checked and a current member give "Allocate to: Support- "
    ''' followed by the member's display name.
    ''' </summary>
    Public ReadOnly Property ConfirmAllocation_ToolTip As String
        Get
            Dim tmp As String = ""
            If Me.SelectedAllocationTabIndex = SelectedTabIndexEnum.Team Then
                If CurrentIssueTeamViewModel IsNot Nothing Then
                    tmp = XperiosLanguage.GetLanguageString("AllocateTo", "Allocate to") + ": " + CurrentIssueTeamViewModel.IssueTeamDsc
                    If AllocateToTeamMember_Checked AndAlso CurrentIssueTeamViewModel.IssueTeamMemberViewModelCollection.CurrentListViewModel IsNot Nothing Then
                        tmp += "- " + CurrentIssueTeamViewModel.IssueTeamMemberViewModelCollection.CurrentListViewModel.UserID_DisplayName
                    End If
                End If
            End If
            ' On the user/teacher tab the chosen user's first and last names are used.
            If Me.SelectedAllocationTabIndex = SelectedTabIndexEnum.UserTeacher Then
                If SelectedUser IsNot Nothing Then
                    tmp = XperiosLanguage.GetLanguageString("AllocateTo", "Allocate to") + ": " + SelectedUser.FirstName + " " + SelectedUser.LastName

                End If
            End If

            ' An empty text means nothing is selected on the open tab, so confirming would leave
            ' the issue unallocated.
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("SetUnallocated", "Set Issue to Unallocated")

            Return tmp
        End Get
    End Property
    Public ReadOnly Property AddPrivateNote_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AddPrivateNote_Label", "Add Private Note")
        End Get
    End Property
    Public ReadOnly Property LeaveARating_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LeaveARating_Label", "Please rate your customer service experience during your issue")
        End Get
    End Property
    Public ReadOnly Property LeaveARating_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("LeaveARating_ToolTip", "Tell us how well we did when solving your issue")
        End Get
    End Property
    Public ReadOnly Property InitialSentiment_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InitialSentiment_Label", "Initial Sentiment")
        End Get

    End Property
    Public ReadOnly Property AverageSentiment_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AverageSentiment_Label", "Average Sentiment")
        End Get

    End Property
    ''' <summary>
    ''' Builds "Initial Sentiment: ..." or, once an average is shown, "Initial/Average Sentiment:
    ''' ...", followed by the scale text.
    ''' </summary>
    Public ReadOnly Property Sentiment_ToolTip As String
        Get
            Dim tmpDsc As String = XperiosLanguage.GetLanguageString("Initial", "Initial")
            If AverageSentiment_Visible = True Then tmpDsc += "/" + XperiosLanguage.GetLanguageString("Average", "Average")
            tmpDsc += " " + XperiosLanguage.GetLanguageString("Sentiment", "Sentiment") + ": " + XperiosLanguage.GetLanguageString("Sentiment_ToolTip", "1 - Very Negative, 100 - Very Positive")
            Return tmpDsc
        End Get

    End Property
    ''' <summary>
    ''' Overrides the label for two property names and returns True to report that FormattedValue
    ''' was set; for any other name it returns False and leaves FormattedValue unchanged.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "IssueTeam"
                FormattedValue = "Assigned to Team"
                Return (True)
            Case "AllocatedToZendevioID"
                FormattedValue = "Team Member"
                Return (True)
            Case Else
                Return (False)
        End Select

    End Function
    ''' <summary>
    ''' In edit mode the contact field is disabled, so the contact is changed through the team
    ''' member lookup; every other property uses the base rule.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

        Select Case PropertyName
            Case "AllocatedToContactID"

                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then

                    Return TortenixCoreEnums.CheckVisibilityEnum.Disabled

                Else

                    Return TortenixCoreEnums.CheckVisibilityEnum.Visible

                End If
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select

    End Function
#End Region
#Region "AllocationMode"

    ''' <summary>
    ''' Raises EditIssue_Visible first because it depends on ViewMode, then runs the base handling.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        RaisePropertyChanged("EditIssue_Visible")
        MyBase.ViewModeChanged()
    End Sub

    ''' <summary>
    ''' The member picker needs a team, either the one stored on the issue or one just chosen in the
    ''' edit panel.
    ''' </summary>
    Public ReadOnly Property EditAllocatedToContactID_Visible As Boolean
        Get

            If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                Return IssueTeam.HasValue OrElse SelectedIssueTeamLK IsNot Nothing
            Else
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' As EditAllocatedToContactID_Visible, but additionally requires the team-member option to be
    ''' checked.
    ''' </summary>
    Public ReadOnly Property EditAllocatedToContactID_VisibleAndChecked As Boolean
        Get

            If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                If IssueTeam.HasValue OrElse SelectedIssueTeamLK IsNot Nothing Then
                    Return AllocateToTeamMember_Checked
                End If
            End If

            Return False


        End Get
    End Property

    ''' <summary>
    ''' The base initialisation runs first; SetAllocationMode must then run before the tab choice,
    ''' which reads AllocatedMode. Only UserOrTeacher opens the user/teacher tab; every other mode,
    ''' including Unallocated, opens the team tab.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        MyBase.InitialiseViewModel()
        SetAllocationMode()
        Me.SelectedAllocationTabIndex = If(AllocatedMode = AllocatedModeEnum.UserOrTeacher, SelectedTabIndexEnum.UserTeacher, SelectedTabIndexEnum.Team)
        IssueDetailTabIndex = 0
        NewEventTab_Visible = False
        AllocateIssueTab_Visible = False
    End Sub
    ''' <summary>
    ''' Base handling runs first, then dependents of the changed property are refreshed.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        Select Case PropertyName
            ' Any change to the team, user or contact can change the allocation mode, so it is
            ' recomputed before the tooltip and display name are re-raised.
            Case "IssueTeam", "SelectedUser", "AllocatedToContactID"

                RaisePropertyChanged("ClearAllocation_Visible")
                RaisePropertyChanged("TeamStatus_Visible")
                SetAllocationMode()
                RaisePropertyChanged("ConfirmAllocation_ToolTip")
                RaisePropertyChanged("AllocatedTo_DisplayName")
                RaisePropertyChanged("EditAllocatedToContactID_Visible")
            ' Status changes affect which action buttons are offered.
            Case "IssueStatus"
                RefreshVisibilities()
        End Select

    End Sub
#End Region
End Class
