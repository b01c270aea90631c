' Drives a record card form's ribbon and status bar from the loaded record's state, and wires the
' form's opening, loading and closing. PopulateForm calls Populate, writes an audit entry for
' existing records, builds the UpdateContext and then loads user data. InitialiseFunction sets the
' ribbon caption, applies per-tab access rules through CheckTabs and then calls SetMenu, which
' recomputes the standard tools from the display type, existence, archive flag, Modified flag and
' access rights. UpdateMenus handles the dynamic menu tools, and the ribbon helpers add, show,
' hide and select tabs by key. The Load and Closing handlers add the form to Common.OpenForms and
' remove it again.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataProxy
Imports Zendevio.DataProxy
Imports Infragistics.Win.UltraWinStatusBar

Partial Public Class frmRecordCardBase
    Inherits CoreV4.frmBase

#Region "Private Declarations"

#End Region
#Region "Protected Declarations"
#End Region
#Region "Public Declarations"
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Rebuilds every standard tool's state from scratch on each call, so it can be called again
    ''' after any change to the record. It does nothing while m_SuspendSetMenu is set or when no
    ''' RecordCardDTO is loaded. Later steps override earlier ones: the access-rights check and the
    ''' special-ID check run last, so they can disable Delete and Archive even after the existence
    ''' check has enabled them.
    ''' </summary>
    Sub SetMenu()
        Try
            If Not m_SuspendSetMenu Then
                If Not RecordCardDTO Is Nothing Then
                    ' Batches the tool changes into one layout pass. ResumeLayout is called both
                    ' at the end and in the Catch, so a failed tool-key lookup does not leave
                    ' layout suspended.
                    Me.SuspendLayout()
                    ' v4
                    If CurDisplayType = CoreV4.formDisplayType.Edit Then
                        ' v4
                        If Me.Exists = False Then
                            ' A record that does not exist yet cannot be deleted or archived, so
                            ' both tools start disabled. In non-Edit modes they are hidden further
                            ' down.
                            Me.tbRecordCardBase.Tools("Delete").SharedProps.Enabled = False
                            Me.tbRecordCardBase.Tools("Archive").SharedProps.Enabled = False
                        Else
                            Me.tbRecordCardBase.Tools("Delete").SharedProps.Enabled = True
                            Me.tbRecordCardBase.Tools("Archive").SharedProps.Enabled = True
                        End If

                        ' v4 - don't check if existing
                        ' V4
                        If Not RecordCardDTO Is Nothing Then
                            Dim isArchived As Boolean = False

                            ' One Archive tool serves both directions. For example, GetArchive
                            ' returning True gives the caption "Restore" with the restore images,
                            ' and False gives "Archive" with the archive images.
                            isArchived = Me.RecordCardDTO.GetArchive
                            If isArchived = False Then
                                Me.tbRecordCardBase.Tools("Archive").SharedProps.Caption = "Archive"

                                Me.tbRecordCardBase.Tools("Archive").SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Archive16
                                Me.tbRecordCardBase.Tools("Archive").SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Archive32
                            Else
                                If isArchived = True Then
                                    Me.tbRecordCardBase.Tools("Archive").SharedProps.Caption = "Restore"

                                    Me.tbRecordCardBase.Tools("Archive").SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Restore16
                                    Me.tbRecordCardBase.Tools("Archive").SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Restore32
                                End If
                            End If
                        Else
                            Me.tbRecordCardBase.Tools("Archive").SharedProps.Caption = "Archive"
                            Me.tbRecordCardBase.Tools("Archive").SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Archive16
                            Me.tbRecordCardBase.Tools("Archive").SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Archive32
                        End If
                    Else
                        ' Outside Edit mode the navigation, find, new and archive/delete tools are
                        ' hidden, along with group index 3 (the fourth group) of the first ribbon
                        ' tab. Delete, Archive, New and SaveAndNew are shown again further down
                        ' only in Edit mode, and the navigation and find tools are never re-shown
                        ' in this method.
                        Me.tbRecordCardBase.Tools("New").SharedProps.Visible = False
                        Me.tbRecordCardBase.Tools("Archive").SharedProps.Visible = False
                        Me.tbRecordCardBase.Tools("Delete").SharedProps.Visible = False
                        Me.tbRecordCardBase.Tools("Previous").SharedProps.Visible = False
                        Me.tbRecordCardBase.Tools("Next").SharedProps.Visible = False
                        Me.tbRecordCardBase.Tools("FindItem").SharedProps.Visible = False
                        Me.tbRecordCardBase.Tools("FindNextItem").SharedProps.Visible = False
                        Me.tbRecordCardBase.Tools("SaveAndNew").SharedProps.Visible = False
                        Me.tbRecordCardBase.Tools("NextItem").SharedProps.Visible = False
                        Me.tbRecordCardBase.Tools("PreviousItem").SharedProps.Visible = False
                        Me.tbRecordCardBase.Tools("FirstItem").SharedProps.Visible = False
                        Me.tbRecordCardBase.Tools("LastItem").SharedProps.Visible = False
                        Me.tbRecordCardBase.Ribbon.Tabs(0).Groups(3).Visible = False
                    End If

                    ' Save, SaveAndClose and Undo are enabled exactly when the form is Modified.
                    ' SaveAndNew follows the same flag only in Edit mode, because it is hidden in
                    ' every other mode.
                    Select Case Modified
                        Case False
                            Me.tbRecordCardBase.Tools("Save").SharedProps.Enabled = False
                            Me.tbRecordCardBase.Tools("SaveAndClose").SharedProps.Enabled = False
                            Me.tbRecordCardBase.Tools("Undo").SharedProps.Enabled = False
                            If Me.CurDisplayType = formDisplayType.Edit Then Me.tbRecordCardBase.Tools("SaveAndNew").SharedProps.Enabled = False
                        Case True
                            Me.tbRecordCardBase.Tools("Save").SharedProps.Enabled = True
                            Me.tbRecordCardBase.Tools("SaveAndClose").SharedProps.Enabled = True
                            Me.tbRecordCardBase.Tools("Undo").SharedProps.Enabled = True
                            If Me.CurDisplayType = formDisplayType.Edit Then Me.tbRecordCardBase.Tools("SaveAndNew").SharedProps.Enabled = True
                    End Select

                    ' These three tools are always visible whatever the mode. Making the Edit-only
                    ' tools visible here lets a form that earlier ran in another mode get them
                    ' back.
                    Me.tbRecordCardBase.Tools("Save").SharedProps.Visible = True
                    Me.tbRecordCardBase.Tools("SaveAndClose").SharedProps.Visible = True
                    Me.tbRecordCardBase.Tools("Undo").SharedProps.Visible = True
                    If CurDisplayType = formDisplayType.Edit Then
                        Me.tbRecordCardBase.Tools("Delete").SharedProps.Visible = True
                        Me.tbRecordCardBase.Tools("Archive").SharedProps.Visible = True

                        Me.tbRecordCardBase.Tools("New").SharedProps.Visible = True
                        Me.tbRecordCardBase.Tools("SaveAndNew").SharedProps.Visible = True

                    End If
                    ' IIf returns Object, which is converted to the panel's text. The two panels
                    ' show "Changed"/"Unchanged" and "Archived"/"Current" separately.
                    Me.StatusBar.Panels("RecordStatus").Text = IIf(Me.Modified, "Changed", "Unchanged")
                    If Not RecordCardDTO Is Nothing Then
                        Dim isArchived As Boolean = False

                        isArchived = Me.RecordCardDTO.GetArchive
                        Me.StatusBar.Panels("RecordState").Text = IIf(isArchived, "Archived", "Current")
                    Else
                        Me.StatusBar.Panels("RecordState").Text = "Current"
                    End If

                    ' Disable Delete option if not enough access rights
                    If (CoreV4.Common.LoadedFunctionList(m_FunctionKey).AccessRights And 2) = 0 Then
                        ' Runs after the existence check so that it wins. An existing record whose
                        ' function entry lacks the value-2 access bit still gets Delete and
                        ' Archive disabled.
                        Me.tbRecordCardBase.Tools("Delete").SharedProps.Enabled = False
                        Me.tbRecordCardBase.Tools("Archive").SharedProps.Enabled = False
                    End If

                    ' Sanity Check - don not allow NONE record to be archived or deleted
                    If Not Me.RecordCardDTO Is Nothing Then
                        ' Checked last, so a record with this fixed ID can never be deleted or
                        ' archived, even by a user with full rights on an existing record.
                        If Me.RecordCardDTO.RecordCardID = Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF") Then
                            Me.tbRecordCardBase.Tools("Delete").SharedProps.Enabled = False
                            Me.tbRecordCardBase.Tools("Archive").SharedProps.Enabled = False
                        End If
                    End If

                    Me.ResumeLayout()
                End If
            End If
        Catch ex As Exception
            Me.ResumeLayout()
            ' Any failure, including a tool key or function key that cannot be found, is reported
            ' to the user instead of thrown. The tools changed before the failure keep their new
            ' state.
            CoreFunctions.ShowErrorMessage(ex.Message, "SetMenu")
        End Try
    End Sub
    ''' <summary>
    ''' Walks every tool on the toolbar. Tools registered in m_htToolDynamicMenuItems get their
    ''' captions from GetMenuName and are shown only when the record exists. Popup menus with the
    ''' Word_, Email_, Write_ or Label_ key prefixes are simply shown or hidden by existence. The
    ''' item is typed Object, so its member access is late bound.
    ''' </summary>
    Sub UpdateMenus()

        Dim item As Object
        Dim itemEnum As ToolEnumerator = Me.tbRecordCardBase.Tools.GetEnumerator

        While itemEnum.MoveNext
            item = itemEnum.Current
            If m_htToolDynamicMenuItems.ContainsKey(item.key) Then
                If m_Exists Then

                    ' Populate Menu Names
                    ' ------------------------------------------------------------------------------------------------------------------------------------------
                    Dim dmiUnderlyingObject As CoreV4.DynamicMenuItem = m_htToolDynamicMenuItems(item.key)
                    ' Menu names are produced per item by GetMenuName. The caption is refreshed on
                    ' every call, so it follows the current record.
                    Dim menuname As String = GetMenuName(dmiUnderlyingObject)

                    ' A name starting with "(" still becomes the caption but hides the tool. For
                    ' example, "(unused)" is set as the caption and the tool is made invisible.
                    If Mid(menuname, 1, 1) = "(" Then
                        item.SharedProps.Caption = menuname
                        item.SharedProps.visible = False
                    Else
                        ' TrimEnd lets padded names such as "Email   " still match. The caption
                        ' then gets the contact's email address or SMS number from the item's
                        ' CommunicationInfo added to it, for example "Text " followed by the SMS
                        ' number.
                        If menuname.TrimEnd = "Email" Then
                            item.SharedProps.Caption = "Email " & dmiUnderlyingObject.CommunicationInfo.EmailAddress
                        ElseIf menuname.TrimEnd = "Text" Then
                            item.SharedProps.Caption = "Text " & dmiUnderlyingObject.CommunicationInfo.SMSNo
                        Else
                            item.SharedProps.Caption = menuname
                        End If
                        item.SharedProps.Visible = True
                    End If
                    ' End Populate Menu Names
                Else
                    ' v4
                    item.SharedProps.Visible = False
                    ' With no existing record, every dynamic tool is hidden. Only extract-type
                    ' items have their caption reset to "Extract Details"; the others keep
                    ' whatever caption they had before.
                    Dim dmiUnderlyingObject As CoreV4.DynamicMenuItem = m_htToolDynamicMenuItems(item.key)
                    Select Case dmiUnderlyingObject.DynamicMenuType
                        Case CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.ExtractMenu
                            item.SharedProps.Caption = "Extract Details"
                    End Select
                End If

            ElseIf TypeOf item Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then

                ' Mid is 1-based, so Mid(key, 1, 5) is the first five characters and this is a
                ' prefix test. A key shorter than the prefix just returns a shorter string and
                ' fails to match. Or evaluates all four comparisons.
                If Mid(CType(item, Infragistics.Win.UltraWinToolbars.PopupMenuTool).Key, 1, 5) = "Word_" Or
                        Mid(CType(item, Infragistics.Win.UltraWinToolbars.PopupMenuTool).Key, 1, 6) = "Email_" Or
                        Mid(CType(item, Infragistics.Win.UltraWinToolbars.PopupMenuTool).Key, 1, 6) = "Write_" Or
                        Mid(CType(item, Infragistics.Win.UltraWinToolbars.PopupMenuTool).Key, 1, 6) = "Label_" Then
                    If m_Exists Then
                        item.SharedProps.Visible = True
                    Else
                        item.SharedProps.Visible = False
                    End If
                End If


            End If
        End While
    End Sub

    ''' <summary>
    ''' Cycles the progress bar instead of overflowing it. With a Maximum of 10, a value of 10 is
    ''' reset to 0 and then increased to 1, so after the first wrap the bar runs 1 to 10 repeatedly.
    ''' The disposed check lets late callers, after the form has closed, return without touching the
    ''' bar.
    ''' </summary>
    Sub ProgressIncrement()
        If StatusBar.IsDisposed Then Exit Sub
        If StatusBar.Panels("Progress").ProgressBarInfo.Value = StatusBar.Panels("Progress").ProgressBarInfo.Maximum Then
            StatusBar.Panels("Progress").ProgressBarInfo.Value = 0
        End If
        StatusBar.Panels("Progress").ProgressBarInfo.Value += 1
    End Sub
    Sub StartCircle()
        Me.LoadingCircle.Active = True
    End Sub
    Sub StopCircle()
        Me.LoadingCircle.Active = False
    End Sub
    ''' <summary>
    ''' Shows the saving message and starts the loading circle. Nothing here stops it; that happens
    ''' through StopCircle, DisplayActionInProgress("") or the form closing.
    ''' </summary>
    Sub BeginUpdate()
        Me.RecordStatus = "Saving Data - Please Wait...."
        Me.StartCircle()
    End Sub
    ''' <summary>
    ''' An empty ActionText is the off switch: it hides the progress display and stops the circle.
    ''' In VB, Nothing compares equal to "", so passing Nothing also switches it off. Any other text
    ''' is shown with the circle running.
    ''' </summary>
    Sub DisplayActionInProgress(ByVal ActionText As String)

        If ActionText = "" Then

            Me.ProgressVisible = False
            Me.StopCircle()
        Else
            Me.ProgressVisible = True
            Me.ProgressText = ActionText
            Me.StartCircle()
        End If

    End Sub

#Region "Ribbon Formatting Functions"

    ''' <summary>
    ''' Idempotent by key. If the tab already exists it is returned unchanged, and Description and
    ''' Visible are ignored. A new tab is added as a non-inherited tab, moved to just after the tab
    ''' keyed "Help" (so that tab must exist), and left hidden unless Visible is passed.
    ''' </summary>
    Protected Friend Function AddRibbonTab(ByVal Key As String, ByVal Description As String, Optional ByVal Visible As Boolean = False) As RibbonTab
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Purpose - Add a Ribbon Tab to the Webstar Ribbon 
        '         - This is so that items can be moved from function to function
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Version 5.37.12.69.1 Changes - Add in new ribbon functionality code
        ' ----------------------------------------------------------------------------------------------------------------------------------------

        Dim Tab As RibbonTab

        If Me.tbRecordCardBase.Ribbon.Tabs.Exists(Key) Then
            Return Me.tbRecordCardBase.Ribbon.Tabs(Key)
        Else

            Tab = New RibbonTab(Key, Description)

            Me.tbRecordCardBase.Ribbon.NonInheritedRibbonTabs.AddRange(New RibbonTab() {Tab})

            Me.tbRecordCardBase.Ribbon.Tabs.Item(Tab.Key).Reposition(Me.tbRecordCardBase.Ribbon.Tabs.Item("Help"), RelativePosition.AfterTarget)
            Tab.Visible = Visible

            Return Tab

        End If

    End Function

    ''' <summary>
    ''' Selects the tab only when it is not already selected. An unknown key produces an error
    ''' message instead of an exception.
    ''' </summary>
    Protected Friend Sub SwitchRibbonTab(ByVal Key As String)
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Purpose - Switch to the specified Ribbon Tab in the Webstar Ribbon as the selected Tab. 
        '         - This is so that items are visible when a option is selected eg Add a Contact, we want to make the contact tab visible and selected.
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Parameters - Key - Ribbon Tab Key to be made visible as the default/selected ribbon tab.
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Version 5.37.13.69.1 Changes - Add in new ribbon functionality code
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        If Me.tbRecordCardBase.Ribbon.Tabs.Exists(Key) Then
            If Not Me.tbRecordCardBase.Ribbon.SelectedTab.Key = Key Then
                Me.tbRecordCardBase.Ribbon.SelectedTab = Me.tbRecordCardBase.Ribbon.Tabs(Key)
            End If
        Else
            CoreFunctions.ShowErrorMessage("Cannot switch to Ribbon Tab " & Key & " it does not exist", "SwitchRibbonTab")
        End If

    End Sub

    ''' <summary>
    ''' Hides the tab and then selects NewRibbonTabKey if that tab exists. If it does not exist, the
    ''' selected tab is left unchanged here. An unknown Key shows an error message.
    ''' </summary>
    Protected Friend Sub HideRibbonTab(ByVal Key As String, ByVal NewRibbonTabKey As String)
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Purpose - Used to hide Ribbon Tab Indexed by Key
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Parameters - Key - Desired Ribbon Tab Key (To be hidden)
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Version 5.37.12.69.1 Changes - Add in new ribbon functionality code
        ' ----------------------------------------------------------------------------------------------------------------------------------------

        If Me.tbRecordCardBase.Ribbon.Tabs.Exists(Key) Then
            Me.tbRecordCardBase.Ribbon.Tabs.Item(Key).Visible = False
            If Me.tbRecordCardBase.Ribbon.Tabs.Exists(NewRibbonTabKey) Then Me.tbRecordCardBase.Ribbon.SelectedTab = Me.tbRecordCardBase.Ribbon.Tabs(NewRibbonTabKey)
        Else
            CoreFunctions.ShowErrorMessage("Cannot hide to Ribbon Tab " & Key & " it does not exist", "SwitchRibbonTab")
        End If

    End Sub

    ''' <summary>
    ''' Makes the tab visible and selects it only when SelectTab is True. An unknown key shows an
    ''' error message instead of throwing.
    ''' </summary>
    Protected Friend Sub ShowRibbonTab(ByVal Key As String, ByVal SelectTab As Boolean)
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Purpose - Used to show Ribbon Tab Indexed by Key
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Parameters - Key - Desired Ribbon Tab Key (To be shown)
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Version 5.37.12.69.1 Changes - Add in new ribbon functionality code
        ' ----------------------------------------------------------------------------------------------------------------------------------------

        If Me.tbRecordCardBase.Ribbon.Tabs.Exists(Key) Then
            Me.tbRecordCardBase.Ribbon.Tabs.Item(Key).Visible = True
            If SelectTab Then
                Me.tbRecordCardBase.Ribbon.SelectedTab = Me.tbRecordCardBase.Ribbon.Tabs(Key)
            End If
        Else
            CoreFunctions.ShowErrorMessage("Cannot hide to Ribbon Tab " & Key & " it does not exist", "SwitchRibbonTab")
        End If

    End Sub

    ''' <summary>
    ''' Both the tab and the group must exist. AndAlso short-circuits, so Groups is never read from
    ''' a missing tab, and either missing key gives one combined message.
    ''' </summary>
    Protected Friend Sub SetRibbonGroupVisibility(ByVal RibbonTabKey As String, ByVal RibbonGroupKey As String, ByVal Visible As Boolean)
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Purpose - Set Ribbon Group Indexed by Name (Key) to visible True/False
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Parameters - Key - Desired Ribbon Tab Key (To be shown)
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Version 5.37.12.69.1 Changes - Add in new ribbon functionality code
        ' ----------------------------------------------------------------------------------------------------------------------------------------

        If Me.tbRecordCardBase.Ribbon.Tabs.Exists(RibbonTabKey) AndAlso Me.tbRecordCardBase.Ribbon.Tabs(RibbonTabKey).Groups.Exists(RibbonGroupKey) Then
            Me.tbRecordCardBase.Ribbon.Tabs(RibbonTabKey).Groups(RibbonGroupKey).Visible = Visible
        Else
            CoreFunctions.ShowErrorMessage("SetRibbonGroupVisibility - Tab " & RibbonTabKey & " Group " & RibbonGroupKey & " is not a member of this form", "SetRibbonGroupVisibility")
        End If

    End Sub
#End Region
#End Region
#Region "Overrides"
    ''' <summary>
    ''' GetUserData runs only after population, the audit entry and the UpdateContext setup have all
    ''' finished. The ID returned comes from Populate unchanged.
    ''' </summary>
    Overloads Function PopulateForm(ByVal DisplayType As CoreV4.formDisplayType,
                           ByVal ID As Guid) As Guid

        Dim ReturnValue3 As Guid
        ReturnValue3 = PopulateWithAuditEntry(DisplayType, ID)

        Me.GetUserData()

        Return ReturnValue3
    End Function
    ''' <summary>
    ''' Populate runs first, so m_Exists and RecordCardDTO reflect the loaded record when the audit
    ''' decision is made. Only existing records are audited. Audit failures are swallowed so that
    ''' they never stop the card opening. UpdateContext is built from the current user and function
    ''' key whether or not the record exists.
    ''' </summary>
    Public Function PopulateWithAuditEntry(ByVal DisplayType As CoreV4.formDisplayType, ByVal ID As Guid) As Guid

        Dim ReturnID As Guid
        ReturnID = Populate(DisplayType, ID)

        Try
            If Me.m_Exists Then
                Using AuditItem As New AuditEntry(CoreV4.Common.ConnectionKey)
                    AuditItem.CreateOpenExistingRecordCardAuditEntry((Me.RecordCardDTO).GetRecordKey, Me.RecordCardDTO.RecordCardDsc, Me.RecordCardDTO.RecordCardID)
                End Using
            End If

        Catch ex As Exception

        End Try

        Me.UpdateContext = New UpdateContext(Common.CurrenttblUser.UserID, Me.m_FunctionKey)

        Return ReturnID
    End Function

    ''' <summary>
    ''' Overridable setup step. It copies the form's Text to the ribbon caption, then applies tab
    ''' visibility and rights through CheckTabs before SetMenu, so the menu state is computed on the
    ''' final tab layout.
    ''' </summary>
    Protected Friend Overridable Sub InitialiseFunction()
        ' --------------------------------------------------------------------------------------------
        ' Purpose - Initialise any dynamic menus and toolbars prior to opening the function
        ' --------------------------------------------------------------------------------------------
        ' History - 03.01.2011 - Version 5.37.07.68.2 - Change in form caption to ribbon caption
        ' ---------------------------------------------------------------------------------------------

        Me.tbRecordCardBase.Ribbon.Caption = Me.Text
        CheckTabs(Me)
        Me.SetMenu()
    End Sub

#End Region
#Region "Event Handlers"
    ''' <summary>
    ''' If RequestUpdate returns False the close is cancelled and the form stays open. Otherwise the
    ''' circle is stopped and the form is removed from Common.OpenForms, undoing the registration
    ''' made in Load, before a garbage collection is forced.
    ''' </summary>
    Private Sub frm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If Not RequestUpdate() Then
            e.Cancel = True
        Else
            Me.StopCircle()
            Common.OpenForms.Remove(Me)
            GC.Collect()
        End If


    End Sub
    ''' <summary>
    ''' Recurses through every descendant control, so tab controls nested inside panels or inside
    ''' other tabs are found too. Each tab is matched to a function entry keyed as function key,
    ''' "-", tab key; for example "F1" and "Notes" give "F1-Notes". Tabs with no entry are left
    ''' untouched.
    ''' </summary>
    Private Sub CheckTabs(ByVal Parentctl As Control)

        Dim ctl As Control
        For Each ctl In Parentctl.Controls
            If TypeOf ctl Is UltraTabControl Then
                For Each tb As UltraTab In CType(ctl, UltraTabControl).Tabs
                    If Common.LoadedFunctionList.ContainsKey(m_FunctionKey & "-" & tb.Key) Then

                        ' Is the tab enabled?
                        tb.Visible = CType(IIf(tb.Visible, Common.LoadedFunctionList(m_FunctionKey & "-" & tb.Key).Enabled, False), Boolean)

                        ' Has the tab got access rights
                        If tb.Visible Then
                            ' Without the value-2 access bit the tab stays visible but its page's
                            ' direct child controls are disabled. The loop variable is typed
                            ' Object, so setting enabled is late bound.
                            If (Common.LoadedFunctionList(m_FunctionKey & "-" & tb.Key).AccessRights And 2) = 0 Then
                                Dim tbctl As Object
                                For Each tbctl In tb.TabPage.Controls
                                    tbctl.enabled = False
                                Next
                            End If
                        End If

                    End If
                Next
            End If
            ' Recursion also enters the tab controls just handled, so controls on their pages are
            ' checked for nested tab controls as well.
            CheckTabs(ctl)
        Next

    End Sub
    ''' <summary>
    ''' Skipped in the designer. At runtime it registers the form in Common.OpenForms, which the
    ''' Closing handler removes again. The icon is applied only when Common.Product is set, while
    ''' the application menu image is always set.
    ''' </summary>
    Private Sub frmBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Add this form to our openforms
        If Not Me.DesignMode Then
            Common.OpenForms.Add(Me)

            ' Setup styles / preferences
            If Not Common.Product Is Nothing Then
                Me.Icon = StyleManager.Icon
            End If

            ' --------------------------------------------------------------------------------------------
            ' Version 5.37.12.69.1 Changes - Add in new ribbon functionality code
            ' - Removed if statement as other statusbar ribbon tab required by some repair module
            '   forms - all forms must use the status bar tab (new tab) only.
            ' --------------------------------------------------------------------------------------------
            Me.tbRecordCardBase.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
        End If

    End Sub

#End Region
End Class
