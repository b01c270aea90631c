' Fills the issue collection's lookup lists and prepares it for display. LoadLookupsAsync fetches
' the area, classification, severity and team lookups once, guarded by LookupsLoaded, and
' InitialiseDataloadAsync awaits it before doing anything else. In assistance-manager mode,
' InitialiseDataloadAsync also loads the customer list and attaches team members to each team view
' model in IssueTeamLK, so it relies on the team lookup having been filled first. It then loads
' the current lookup items and refreshes every issue view model's property values.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModelCollection

#Region "Lookups Methods"
    ''' <summary>
    ''' Loads the lookups
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' LookupsLoaded turns later calls into no-ops. It is set even when the fetches are skipped
        ' or a reply fails, so calling this again does not retry failed lookups.
        If Not LookupsLoaded Then
            'PROXY
            If Not Me.IsDependancyViewModel Then
                ' Each lookup proxy gets an empty filter string. A failed reply yields an empty
                ' list rather than an error, and the method still returns True.
                Dim IssueAreaReply = Await (New IssueAreaProxy(UseMaster, False)).IssueAreaLookupAsync("")
                Dim IssueAreaLKList As New List(Of LKIssueAreaViewModel)
                If IssueAreaReply.Success Then
                    For Each LKIssueAreaModel In IssueAreaReply.ModelList
                        IssueAreaLKList.Add(New LKIssueAreaViewModel With {.LKIssueAreaModel = LKIssueAreaModel})
                    Next
                    Me.IssueAreaLK = IssueAreaLKList
                Else
                    Me.IssueAreaLK = New List(Of LKIssueAreaViewModel)
                End If
                ' After each assignment, both the available-list property and the matching
                ' display-name property are raised. Bound controls then re-read the new list and
                ' resolve the shown name again.
                Me.RaisePropertyChanged(NameOf(AvailableIssueAreaLK))
                Me.RaisePropertyChanged("IssueArea_DisplayName")

                Dim IssueClassificationReply = Await (New IssueClassificationProxy(UseMaster, False)).IssueClassificationLookupAsync("")
                Dim IssueClassificationLKList As New List(Of LKIssueClassificationViewModel)
                If IssueClassificationReply.Success Then
                    For Each LKIssueClassificationModel In IssueClassificationReply.ModelList
                        IssueClassificationLKList.Add(New LKIssueClassificationViewModel With {.LKIssueClassificationModel = LKIssueClassificationModel})
                    Next
                    Me.IssueClassificationLK = IssueClassificationLKList
                Else
                    Me.IssueClassificationLK = New List(Of LKIssueClassificationViewModel)
                End If
                Me.RaisePropertyChanged(NameOf(AvailableIssueClassificationLK))
                Me.RaisePropertyChanged("IssueClassification_DisplayName")

                Dim IssueSeverityReply = Await (New IssueSeverityProxy(UseMaster, False)).IssueSeverityLookupAsync("")
                Dim IssueSeverityLKList As New List(Of LKIssueSeverityViewModel)
                If IssueSeverityReply.Success Then
                    For Each LKIssueSeverityModel In IssueSeverityReply.ModelList
                        IssueSeverityLKList.Add(New LKIssueSeverityViewModel With {.LKIssueSeverityModel = LKIssueSeverityModel})
                    Next
                    Me.IssueSeverityLK = IssueSeverityLKList
                Else
                    Me.IssueSeverityLK = New List(Of LKIssueSeverityViewModel)
                End If
                Me.RaisePropertyChanged(NameOf(AvailableIssueSeverityLK))
                Me.RaisePropertyChanged("IssueSeverity_DisplayName")

                Dim IssueTeamReply = Await (New IssueTeamProxy(UseMaster, False)).IssueTeamLookupAsync("")
                Dim IssueTeamLKList As New List(Of LKIssueTeamViewModel)
                If IssueTeamReply.Success Then
                    For Each LKIssueTeamModel In IssueTeamReply.ModelList
                        IssueTeamLKList.Add(New LKIssueTeamViewModel With {.LKIssueTeamModel = LKIssueTeamModel})
                    Next
                    Me.IssueTeamLK = IssueTeamLKList
                Else
                    Me.IssueTeamLK = New List(Of LKIssueTeamViewModel)
                End If
                Me.RaisePropertyChanged(NameOf(AvailableIssueTeamLK))
                Me.RaisePropertyChanged("IssueTeam_DisplayName")
            End If

            Me.LookupsLoaded = True
        End If
        Return True

    End Function
#End Region

#Region "Intitialise Methods"
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Await Me.LoadLookupsAsync()

        Dim eAreaList As New List(Of EffectedArea)
        If OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager Then

            'Load Customer list
            Using ContactProxy As New ContactProxy()
                ' The enum's integer value is written into the filter text. The proxy therefore
                ' receives an expression over ContactCategory as a string, not a typed argument.
                Dim ContactCustomerReply = Await ContactProxy.ContactLookupAsync($"ContactCategory & {CInt(ContactModel.ContactCategoryEnum.XperiosCustomer).ToString} > 1")
                If ContactCustomerReply.Success Then
                    ' CType needs ModelList to be a List(Of LKContactModel) at runtime. If it is
                    ' any other type, an InvalidCastException is raised here.
                    CustomerList = CType(ContactCustomerReply.ModelList, List(Of LKContactModel))
                Else
                    ' A failed customer lookup ends initialisation at this point, so team members,
                    ' current items and display names are not loaded.
                    Return ContactCustomerReply.ToServerReplyContext
                End If
            End Using

            'LOAD TEAM MEMBERS
            Using IssueTeamMemberProxy As New IssueTeamMemberProxy(UseMaster, False)
                ' ConfigureAwait(False) lets the code after this await continue without returning
                ' to the captured synchronization context.
                Dim IssueTeamMemberReply = Await IssueTeamMemberProxy.IssueTeamMemberLookupAsync("").ConfigureAwait(False)

                'CREATE FILTER LIST
                Dim LKIssueTeamMemberViewModelList As New List(Of LKIssueTeamMemberViewModel)
                ' A failed member lookup is shown to the user and also returned. Teams already in
                ' IssueTeamLK keep whatever member lists they had before.
                If Not IssueTeamMemberReply.Success Then
                    DisplayErrorMessage("LoadAsync Team Members", IssueTeamMemberReply.ErrorContext, True, Nothing)
                    Return IssueTeamMemberReply.ToServerReplyContext
                Else
                    For Each IssueTeamViewModel In IssueTeamLK
                        ' Each pass replaces a team's member list with a new one, so repeated
                        ' initialisation does not add duplicate members.
                        IssueTeamViewModel.LKIssueTeamMemberViewModelList = New List(Of LKIssueTeamMemberViewModel)
                        ' Members are matched on IssueTeam. A member whose team is not in
                        ' the lookup is dropped.
                        For Each LKIssueTeamMemberModel In IssueTeamMemberReply.ModelList.Where(Function(lk) lk.IssueTeam = IssueTeamViewModel.ID)
                            IssueTeamViewModel.LKIssueTeamMemberViewModelList.Add(New LKIssueTeamMemberViewModel With {.LKIssueTeamMemberModel = LKIssueTeamMemberModel})
                        Next
                    Next
                End If
            End Using
        End If
        'END LOAD TEAM MEMBERS

        Await LoadLookupCurrentItemsAsync()

        ' This is reached only when neither early return fired, and the result of the display-name
        ' refresh becomes this method's result.
        Return Await GetLookupDisplaynames()
    End Function

    ''' <summary>
    ''' Refreshes each issue's lookup display names once the lookups and items are loaded.
    ''' </summary>
    Private Async Function GetLookupDisplaynames() As Task(Of ServerReplyContext)
        For Each vm In VmList
            vm.RefreshPropertyValues()
        Next
        ' A new reply context is returned whatever the refreshes did, so this step reports nothing
        ' from the individual view models.
        Return New ServerReplyContext
    End Function
#End Region

End Class
