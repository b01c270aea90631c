' Keeps the school's child collections in step with its view mode, updates the owning contact's
' category after this record is deleted, and decides which tabs and toolbar buttons are shown.
' DefineMenuToolBar registers buttons whose visibility lambdas call back into ShowToolBarTool each
' time they run, so visibility follows the current tab and mode rather than being fixed when the
' toolbar is built. ShowToolBarTool first hides everything unless the parent contact is on its tab
' index 3. It then applies generic record rules per tab, and hands any key those rules leave
' undecided to the prospectus, SLA, activity plan or subsidy logic of the selected tab.
' GetItemAsync by ID stores the ID on the view model before loading.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SchoolViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel

#Region "Methods"

    ''' <summary>
    ''' Pushes the current view mode down to the child collections and then calls the base. Each
    ''' collection is checked for Nothing, so a missing one is skipped rather than throwing.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If Not Me.ProspectusItemViewModelCollection Is Nothing Then
            Me.ProspectusItemViewModelCollection.ViewMode = Me.ViewMode
        End If

        If Not Me.ActivityPlanViewModelCollection Is Nothing Then
            Me.ActivityPlanViewModelCollection.ViewMode = Me.ViewMode
            ' The SLA collection hangs off the activity plan collection, so it is only reached
            ' when that collection exists.
            If Not Me.ActivityPlanViewModelCollection.SLAViewModelCollection Is Nothing Then
                Me.ActivityPlanViewModelCollection.SLAViewModelCollection.ViewMode = Me.ViewMode
            End If
        End If

        If Not Me.SubsidyViewModelCollection Is Nothing Then
            ' Only the currently selected subsidy item receives the mode, not the subsidy
            ' collection itself.
            If Not SubsidyViewModelCollection.CurrentListViewModel Is Nothing Then
                SubsidyViewModelCollection.CurrentListViewModel.ViewMode = Me.ViewMode
            End If
        End If

        ' Dragging is on only in edit mode; every other mode turns it off.
        Me.AllowDrag = (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode)

        ' The base runs last, so anything it does sees the children already switched.
        MyBase.ViewModeChanged()
    End Sub

    Public Overrides Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' After a save that deleted this record, this view model's ContactCategory is subtracted
        ' from the root contact's ContactCategory. If the root is not a ContactViewModel, or
        ' nothing was deleted, nothing changes. The base task is returned in every case.
        If Me.ItemModel.WasDeleted Then
            If TypeOf Me.RootViewModel Is ContactViewModel Then
                ' The TypeOf check above ensures this TryCast does not yield Nothing.
                Dim LKContactViewModel = TryCast(Me.RootViewModel, ContactViewModel)
                LKContactViewModel.LKContactViewModel.LKContactModel.ContactCategory -= ContactCategory
            End If
        End If
        Return MyBase.AfterUpdateUserCodeAsync
    End Function

    Public Overrides Function GetTabVisible(parameter As Object) As Boolean

        ' The Object parameter is converted implicitly to String. A Nothing parameter compares
        ' unequal to "Subsidy" and falls through to the base.
        Dim Key As String = parameter
        Select Case Key

            ' The Subsidy tab follows the global configuration flag rather than any state of this
            ' school.
            Case "Subsidy" : Return XperiosViewModel.CurrentConfiguration.UseSubsidy

            Case Else

                Return MyBase.GetTabVisible(parameter)

        End Select

    End Function

#Region "Menu, Toolbar  and Commands"

    ''' <summary>
    ''' Appends to the existing ToolBarItems list and returns that same list, so the Add order is
    ''' the display order. Each tooltip looks up a language string and falls back to the English
    ''' text given. Each visibility lambda defers to ShowToolBarTool with its own key.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SepProspectus",
                                                  .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddProspectus",
                                                 .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddProspectus", "Add Prospectus"),
                                                 .ButtonPath = "ItemAdd",
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddProspectus")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveProspectus",
                                                 .ToolBarToolTip = XperiosLanguage.GetLanguageString("RemoveProspectus", "Remove Prospectus"),
                                                 .ButtonPath = "ItemDelete",
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveProspectus")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RestoreProspectus",
                                                 .ToolBarToolTip = XperiosLanguage.GetLanguageString("RestoreProspectus", "Restore Prospectus"),
                                                 .ButtonPath = "RestoreItem",
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("RestoreProspectus")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep3",
                                                  .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "OverrideTranslation",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("OverrideTranslation", "Override Translation"),
                                                  .ButtonPath = "ReplaceItem",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("OverrideTranslation")})

        ' The language lookup key "RefreshTranslations" differs from the toolbar key
        ' "RefreshTranslation", so the tooltip text is stored under the plural name.
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RefreshTranslation",
                                                 .ToolBarToolTip = XperiosLanguage.GetLanguageString("RefreshTranslations", "RefreshAsync Translations"),
                                                 .ButtonPath = "Refresh",
                                                 .ToolBarItemVisibleAction = Function() ShowToolBarTool("RefreshTranslation")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep4",
                                                  .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddSubsidy",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddSubsidy", "Add Subsidy"),
                                                  .ButtonPath = "AddSubsidy",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddSubsidy")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveSubsidy",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("RemoveSubsidy", "Remove Subsidy"),
                                                  .ButtonPath = "RemoveSubsidy",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveSubsidy")})


        ' SLA 
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep4",
                                                  .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ' The SLA buttons are decided on tab 6, where ShowToolBarTool hands them to the SLA
        ' collection.
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ShowSLAByYear",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("ShowSLAByYear", "Show SLA By Year"),
                                                  .ButtonPath = "ShowSLAByYear",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("ShowSLAByYear")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ShowSLAByTerm",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("ShowSLAByTerm", "Show SLA By Term"),
                                                  .ButtonPath = "ShowSLAByTerm",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("ShowSLAByTerm")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ReleaseSLA",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("ReleaseSLA", "Release SLA for Signing"),
                                                  .ButtonPath = "ReleaseSLA",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("ReleaseSLA")})


        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RevokeSLA",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("RevokeSLA", "Revoke SLA for Signing"),
                                                  .ButtonPath = "RevokeItem",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("RevokeSLA")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RequestSLASigning",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("RequestSLASigning", "Request SLA Signing"),
                                                  .ButtonPath = "RequestSLASigning",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("RequestSLASigning")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SLASigned",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("SLASigned", "SLA Signed"),
                                                  .ButtonPath = "SLASigned",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("SLASigned")})


        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PrintSLA",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("PrintSLA", "Print SLA"),
                                                  .ButtonPath = "Print",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("PrintSLA")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "EditSLA",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("EditSLA", "Edit SLA"),
                                                  .ButtonPath = "EditRecord",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("EditSLA")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "CommitSLA",
                                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("CommitSLA", "Commit SLA"),
                                                  .ButtonPath = "SLACommit",
                                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("CommitSLA")})

        Return Me.ToolBarItems
    End Function

    ''' <summary>
    ''' Returns True or False when a rule decides the key, or Nothing when no rule covers it. It
    ''' works in two passes: generic record keys first, then tab-specific keys only if the first
    ''' pass left the result unset.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        Dim Result As Boolean? = Nothing

        ' When hosted in a contact, every key is hidden unless the contact's own tab index is 3.
        ' Without a ContactViewModel this veto is skipped.
        If Not Me.ContactViewModel Is Nothing Then
            If Me.ContactViewModel.SelectedTabIndex <> 3 Then
                Return False
            End If
        End If

        ' First pass, covering generic record keys. On tabs 1 and 2 the Edit, Add, Delete and Undo
        ' keys are hidden. On other tabs Edit shows in view mode. Example: tab 0, view mode,
        ' "EditRecord" gives True; the same key on tab 2 gives False.
        Select Case Me.SelectedTabIndex

            Case 1

                Select Case ToolBarItemKey

                    Case "EditRecord", "AddRecord", "DeleteRecord", "UndoRecord"
                        Result = False

                    Case "ViewRecord"
                        ' View is offered only while editing with no unsaved changes, so the user
                        ' cannot leave edit mode and drop pending edits through this button.
                        Result = (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Not Modified)

                End Select

            Case 2

                Select Case ToolBarItemKey

                    Case "EditRecord", "AddRecord", "DeleteRecord", "UndoRecord"
                        Result = False

                    Case "ViewRecord"
                        Result = (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Not Modified)

                End Select

            Case Else

                Select Case ToolBarItemKey

                    Case "AddRecord", "DeleteRecord", "UndoRecord"

                        Result = False

                    Case "EditRecord"

                        Result = (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode)

                    Case "ViewRecord"

                        Result = (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Not Modified)

                End Select

        End Select

        ' Second pass. It runs for any key other than the five generic ones, and for a generic key
        ' the first pass left unset, such as "EditRecord" on tab 0 while editing.
        If Result Is Nothing Then

            Select Case Me.SelectedTabIndex

                Case 4

                    Select Case ToolBarItemKey
                        Case "AddProspectus"
                            ' Adding a prospectus is allowed only outside edit mode while the
                            ' contact shows its tab 3.
                            Result = (ViewMode <> TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.ContactViewModel.SelectedTabIndex = 3)
                        Case "RemoveProspectus"
                            ' Remove needs a current, non-archived prospectus and Restore needs an
                            ' archived one, so at most one of the two can show for the same item.
                            If Not Me.ProspectusItemViewModelCollection Is Nothing AndAlso
                               Not Me.ProspectusItemViewModelCollection.CurrentListViewModel Is Nothing AndAlso
                               Not Me.ProspectusItemViewModelCollection.CurrentListViewModel.Archive Then
                                Result = (ViewMode <> TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.ContactViewModel.SelectedTabIndex = 3)
                            Else
                                Result = False
                            End If
                        Case "RestoreProspectus"
                            If Not Me.ProspectusItemViewModelCollection Is Nothing AndAlso
                              Not Me.ProspectusItemViewModelCollection.CurrentListViewModel Is Nothing AndAlso
                              Me.ProspectusItemViewModelCollection.CurrentListViewModel.Archive Then
                                Result = (ViewMode <> TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.ContactViewModel.SelectedTabIndex = 3)
                            Else
                                Result = False
                            End If
                        Case Else
                            ' Other prospectus-tab keys go to the collection's own rules. If the
                            ' collection is missing, the result stays Nothing.
                            If Not Me.ProspectusItemViewModelCollection Is Nothing Then Result = Me.ProspectusItemViewModelCollection.ShowToolBarTool(ToolBarItemKey)
                    End Select

                Case 6 ' SLA
                    ' SLA keys are delegated only outside edit mode. In edit mode, or with no SLA
                    ' collection, the result stays Nothing.
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Not Me.ActivityPlanViewModelCollection.SLAViewModelCollection Is Nothing Then
                        Result = Me.ActivityPlanViewModelCollection.SLAViewModelCollection.ShowToolBarTool(ToolBarItemKey)
                    End If

                Case 1

                    ' On tab 1 the generic keys were already settled in the first pass. Only the
                    ' remaining keys reach the tuition applicant rules of the activity plan
                    ' collection.
                    Result = Me.ActivityPlanViewModelCollection.ShowTuitionApplicantToolBarTool(ToolBarItemKey)


                Case 5 ' Subsidy

                    Select Case ToolBarItemKey
                        Case "AddSubsidy"
                            ' Subsidy add and remove are limited to view mode with the contact on
                            ' tab 3. Remove also needs a selected subsidy item. Other keys on this
                            ' tab stay Nothing.
                            Result = (ViewMode <> TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.SelectedTabIndex = 5 AndAlso Me.ContactViewModel.SelectedTabIndex = 3)
                        Case "RemoveSubsidy"
                            Result = (ViewMode <> TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Not Me.SubsidyViewModelCollection.CurrentListViewModel Is Nothing AndAlso Me.SelectedTabIndex = 5 AndAlso Me.ContactViewModel.SelectedTabIndex = 3)


                    End Select

                Case 3 ' Activity
                    ' Activity tab keys are handled entirely by the activity plan collection.
                    Result = Me.ActivityPlanViewModelCollection.ShowToolBarTool(ToolBarItemKey)

            End Select

        End If


        ' Nothing comes back for unmatched tabs, such as a non-generic key on tab 0, and for keys
        ' no branch names.
        Return Result
    End Function

    ''' <summary>
    ''' Decides communication buttons from the contact's own details. Unknown keys return Nothing.
    ''' </summary>
    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey

            Case "SendMail"
                ' Mail shows if either personal or work email is non-empty, or if any association
                ' has an email. For example, an empty personal email with a filled work email
                ' still gives True.
                Return Me.ContactViewModel.Email <> "" Or Me.ContactViewModel.WorkEmail <> "" OrElse Me.ContactViewModel.AssociationsHaveEmail

            Case "SendSMS"
                ' SMS follows the same rule using the two mobile numbers and the associations'
                ' mobiles.
                Return Me.ContactViewModel.Mobile1 <> "" Or Me.ContactViewModel.Mobile2 <> "" OrElse Me.ContactViewModel.AssociationsHaveMobile

            Case "Messaging"
                ' Messaging needs both a linked ZendevioContactID and messaging being
                ' available. SecureMessage needs only the ID.
                Return Me.ContactViewModel.ZendevioContactID.HasValue AndAlso XperiosViewModel.IsMessagingAvailable

            Case "SecureMessage"
                Return Me.ContactViewModel.ZendevioContactID.HasValue

            Case "AddJournalEntry"
                ' Journal entries are offered only for individual contacts.
                Return Me.ContactViewModel.Individual

        End Select
        Return Nothing
    End Function
#End Region

    ''' <summary>
    ''' Stores the ID on the view model first, so the mask-only overload it awaits runs with this ID
    ''' already set.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)
    End Function

#End Region

End Class
