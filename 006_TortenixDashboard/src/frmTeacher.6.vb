' Switches the teacher record card between its tab pages and handles the grids on those pages.
' When a tab is selected, the ribbon tabs for every other page are hidden and the one for the
' chosen page is shown. Hosted controls load lazily, guarded by `*Displayed` flags that the rest
' of the partial class shares, so most pages query only on their first visit. Grid handlers check
' edits before they commit (list membership, duplicate keys) and set the shared `Modified` flag
' after they commit, as do the photo buttons. Delegates passed to hosted controls let them raise
' `Modified` or open a popup menu chosen by key.
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.Models.Extensions
Imports Tortenix.CoreV4

Partial Public Class frmTeacher
    Inherits frmRecordCardBase

    ''' <summary>
    ''' Raised with no arguments, so subscribers get no details and must read the record themselves.
    ''' </summary>
    Public Delegate Sub UpdateContactEventHandler()
    ''' <summary>
    ''' Signature that hosted controls call back through to mark this form modified;
    ''' `ModifiedCallback` is the target passed to the events control.
    ''' </summary>
    Private Delegate Sub dModifiedCallBack()
    ''' <summary>
    ''' Matches `requestSaveCallBack`, which sends a hosted control's save request to `UpdateOK`.
    ''' </summary>
    Private Delegate Sub dRequestSaveCallBack()
    ''' <summary>
    ''' Lets a hosted control ask the form to open a popup menu by its tool key; the Events and
    ''' Payments controls receive one bound to `ShowPopupMenu`.
    ''' </summary>
    Private Delegate Sub dShowPopupMenu(ByVal Key As String)

#Region "Display"

    ''' <summary>
    ''' Any exception in the branches below is shown as a message box and swallowed, so the tab
    ''' stays selected even if its content failed to load.
    ''' </summary>
    Private Sub TabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabControl.SelectedTabChanged
        Try

            ' Each branch hides the other contextual ribbon tabs with `HideRibbonTab` before
            ' showing its own, so only the selected page's ribbon tab stays visible.
            Select Case e.Tab.Key

                ' `showSchedule` is called on every visit; no displayed flag guards it here.
                Case "Schedule"
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("PayScale", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("Qualification", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("ContactLists", "Home")
                    HideRibbonTab("Bio", "Home")
                    HideRibbonTab("Events", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    ShowRibbonTab("Schedule", True)
                    showSchedule()

                Case "Events"
                    ' The events control is loaded only while `EventsDisplayed` is False; it gets
                    ' the function key, the teacher ID and both callbacks.
                    If Me.EventsDisplayed = False Then
                        Me.TortenixEvents1.DisplayForTeacher(m_FunctionKey, m_tblTeacher.TeacherID, New dModifiedCallBack(AddressOf ModifiedCallback),
                                                    New dShowPopupMenu(AddressOf ShowPopupMenu))
                    End If
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("PayScale", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("Qualification", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("ContactLists", "Home")
                    HideRibbonTab("Bio", "Home")
                    HideRibbonTab("Schedule", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    ShowRibbonTab("Events", True)

                Case "TeacherActivityTab"
                    ' The activity lookup and both assessment lookups are refilled on every visit,
                    ' even though the grid below is bound only once.
                    ComboLookup.LookupActivity(cbxActivity, "", "")
                    ' With no activities in the lookup, the tab is disabled and its tooltip
                    ' explains why, but the rest of this branch still runs for the current visit.
                    If cbxActivity.Rows.Count = 0 Then
                        tabControl.Tabs.Item("TeacherActivityTab").Enabled = False
                        tabControl.Tabs.Item("TeacherActivityTab").ToolTipText = NO_ACTIVITIES_ERROR
                    End If
                    ' The combo's data source is cast back to its binding list so that the IDs of
                    ' every lookup entry can be gathered into `Activities`.
                    Dim bindlist As System.ComponentModel.BindingList(Of DataObject.dtoActivityLookup) = CType(cbxActivity.DataSource, System.ComponentModel.BindingList(Of DataObject.dtoActivityLookup))
                    If bindlist.Count = 0 Then
                        'Handle no activities not possible
                    Else
                        'Get all the activities the teacher has had or has
                        Activities = New ArrayList(bindlist.Count - 1)
                        For Each activity As DataObject.dtoActivityLookup In bindlist
                            Activities.Add(activity.ID)
                        Next
                    End If
                    ComboLookup.LookupAssessment(cbxFromAssessment, True)
                    ComboLookup.LookupAssessment(cbxToAssessment, True)

                    If Not Me.tblTeacher.tblTeacherActivities Is Nothing Then
                        ' The ordered list is built and bound once per record;
                        ' `m_activitiesDisplayed` stops later visits from rebinding and discarding
                        ' grid edits.
                        If Not m_activitiesDisplayed Then
                            Dim teacherActivities As New List(Of Tortenix.DataObject.Models.tblTeacherActivity)
                            Dim i As Integer = 1
                            ' The rows are ordered by `SequenceNo` with a nested scan. Pass i of
                            ' the outer loop adds every row whose `SequenceNo` equals i, for i = 1
                            ' up to the row count. For example, rows with 2,1,3 give passes
                            ' i=1,2,3 that add them as 1,2,3. Rows numbered outside 1..count are
                            ' not added, and rows sharing a number are added in their original
                            ' order.
                            For Each activity As DataObject.Models.tblTeacherActivity In m_tblTeacher.tblTeacherActivities
                                For Each teacherActivity As DataObject.Models.tblTeacherActivity In m_tblTeacher.tblTeacherActivities
                                    If teacherActivity.SequenceNo = i Then teacherActivities.Add(teacherActivity)
                                Next
                                i += 1
                            Next
                            Me.bsTeacherActivities.DataSource = teacherActivities
                            Me.dgActivities.DataSource = Me.bsTeacherActivities
                            m_activitiesDisplayed = True
                        End If
                    End If

                    ' `And` is a bitwise test of the `CanView` flag in the access mask; the
                    ' Activity ribbon tab appears only when that bit is set.
                    If m_TeacherActivityUserAccess And UserAccess.CanView Then
                        HideRibbonTab("Schedule", "Home")
                        HideRibbonTab("PayScale", "Home")
                        HideRibbonTab("Correspondence", "Home")
                        HideRibbonTab("Qualification", "Home")
                        HideRibbonTab("Notes", "Home")
                        HideRibbonTab("ContactLists", "Home")
                        HideRibbonTab("Bio", "Home")
                        HideRibbonTab("Events", "Home")
                        HideRibbonTab("HireLoan", "Home")
                        ShowRibbonTab("Activity", True)
                    End If

                Case "TeacherPayScalesTab"
                    ' The pay-scale list is rebound on every visit. The grid gets the list itself,
                    ' not `bsTeacherPayScale`, as its data source.
                    Me.bsTeacherPayScale.DataSource = Me.tblTeacher.tblTeacherPayScales
                    Me.dgPayScales.DataSource = Me.bsTeacherPayScale.DataSource
                    HideRibbonTab("Schedule", "Home")
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("Qualification", "Home")
                    HideRibbonTab("ContactLists", "Home")
                    HideRibbonTab("Bio", "Home")
                    HideRibbonTab("Events", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    ShowRibbonTab("PayScale", True)


                Case "Qualifications"
                    HideRibbonTab("Schedule", "Home")
                    HideRibbonTab("PayScale", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("ContactLists", "Home")
                    HideRibbonTab("Bio", "Home")
                    HideRibbonTab("Events", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    ShowRibbonTab("Qualification", True)

                Case "Correspondence"
                    HideRibbonTab("Schedule", "Home")
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("PayScale", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("Qualification", "Home")
                    HideRibbonTab("ContactLists", "Home")
                    HideRibbonTab("Bio", "Home")
                    HideRibbonTab("Events", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    ShowRibbonTab("Correspondence", True)
                    ShowCorrespondence()

                Case "Notes"
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("Schedule", "Home")
                    HideRibbonTab("Qualification", "Home")
                    HideRibbonTab("PayScale", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("ContactLists", "Home")
                    HideRibbonTab("Bio", "Home")
                    HideRibbonTab("Events", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    ShowRibbonTab("Notes", True)

                Case "Bio"
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("Schedule", "Home")
                    HideRibbonTab("Qualification", "Home")
                    HideRibbonTab("PayScale", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("ContactLists", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("Events", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    ShowRibbonTab("Bio", True)

                ' Only the profile control is loaded here; the ribbon tabs are left as they were.
                Case "Profile"
                    ShowProfile()

                Case "Access"
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("Schedule", "Home")
                    HideRibbonTab("PayScale", "Home")
                    HideRibbonTab("Qualification", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("Bio", "Home")
                    HideRibbonTab("ContactLists", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    HideRibbonTab("Events", "Home")
                    ShowRibbonTab("Access", True)
                    ' User access details load once per record for the Education product and the
                    ' teacher's contact; `AccessDisplayed` stops reloads on later visits.
                    If Me.AccessDisplayed = False Then
                        Me.TortenixUserAccess.DisplayDetails(TortenixProductID.Education, Me.tblTeacher.tblContact)
                        Me.AccessDisplayed = True
                    End If

                Case "ContactLists"
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("Schedule", "Home")
                    HideRibbonTab("PayScale", "Home")
                    HideRibbonTab("Qualification", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("Bio", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    HideRibbonTab("Access", "Home")
                    HideRibbonTab("Events", "Home")
                    ShowRibbonTab("ContactLists", True)
                    ' Contact list membership is loaded once per record. Later visits keep the
                    ' control's current state, unsaved membership changes included.
                    If Me.ContactListsDisplayed = False Then
                        Me.TortenixContactListMembership1.Display(m_FunctionKey, Me.tblTeacher.TeacherID)
                        Me.ContactListsDisplayed = True
                    End If

                ' Besides loading payments, this branch also loads contact list membership if that
                ' has not happened yet, sharing the `ContactListsDisplayed` flag with the
                ' ContactLists tab.
                Case "Payments"
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("Schedule", "Home")
                    HideRibbonTab("PayScale", "Home")
                    HideRibbonTab("Qualification", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("Bio", "Home")
                    HideRibbonTab("Access", "Home")
                    HideRibbonTab("Events", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    ShowRibbonTab("Payments", True)
                    ShowPayments()
                    If Me.ContactListsDisplayed = False Then
                        Me.TortenixContactListMembership1.Display(m_FunctionKey, Me.tblTeacher.TeacherID)
                        Me.ContactListsDisplayed = True
                    End If

                ' Hire details load before the ribbon is switched to the HireLoan tab.
                Case "Hire"
                    showHireDetails()
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("Schedule", "Home")
                    HideRibbonTab("PayScale", "Home")
                    HideRibbonTab("Qualification", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("Bio", "Home")
                    HideRibbonTab("Access", "Home")
                    HideRibbonTab("Events", "Home")
                    ShowRibbonTab("HireLoan", True)

                ' Any other tab hides the listed contextual ribbon tabs without showing one; the
                ' Access and Payments ribbon tabs are not touched here.
                Case Else
                    HideRibbonTab("Activity", "Home")
                    HideRibbonTab("Schedule", "Home")
                    HideRibbonTab("PayScale", "Home")
                    HideRibbonTab("Qualification", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("Bio", "Home")
                    HideRibbonTab("Events", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    HideRibbonTab("ContactLists", "Home")


            End Select

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Teacher")
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the selection changes; setting `e.Cancel` keeps the current tab, so
    ''' `SelectedTabChanged` does not run for the refused tab.
    ''' </summary>
    Private Sub TabControl1_SelectedTabChanging(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangingEventArgs) Handles tabControl.SelectedTabChanging
        If TeacherDisplayed Then
            ' Only a record that has not been saved yet (`Exists` False) is restricted, and only
            ' after the teacher has been displayed, so setting up the form is not blocked.
            If Not Me.Exists Then
                Select Case e.Tab.Key
                    Case "Access", "Schedule"
                        CoreFunctions.ShowInformation("Please save the record before viewing this tab.", "Teacher")
                        e.Cancel = True

                    Case Else

                End Select

            End If
        End If
    End Sub
    Private Sub tabControl_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabControl.SelectedTabChanged
        If TeacherDisplayed Then
        End If
    End Sub

    Private Sub requestSaveCallBack()
        UpdateOK()
    End Sub
    ''' <summary>
    ''' Passed to the events control as a `dModifiedCallBack`, so edits made there set the form's
    ''' dirty flag.
    ''' </summary>
    Private Sub ModifiedCallback()
        Modified = True
    End Sub

    ''' <summary>
    ''' Exits when the profile control is absent or has already been displayed, so the profile loads
    ''' at most once per `ProfileDisplayed` cycle.
    ''' </summary>
    Private Sub ShowProfile()
        If Me.TortenixUserPublishProfile1 Is Nothing Then Exit Sub
        If Me.ProfileDisplayed Then Exit Sub
        ' The literal "T" is passed to the profile control together with the teacher ID.
        Me.TortenixUserPublishProfile1.Display(m_FunctionKey, "T", tblTeacher.TeacherID)
        ProfileDisplayed = True
    End Sub

    ''' <summary>
    ''' Creates the payment control the first time it is needed, then loads its data once per
    ''' `PaymentsDisplayed` cycle.
    ''' </summary>
    Private Sub ShowPayments()
        ' The creation steps run only while the control is Nothing, so the control is added to the
        ' tab page, given its ribbon and subscribed to `FormDataChanged` just once.
        If Me.TortenixTeacherPayment Is Nothing Then
            Me.TortenixTeacherPayment = New TortenixTeacherPayment
            Me.tabTeacherPayments.Controls.Add(Me.TortenixTeacherPayment)
            Dim x As Infragistics.Win.UltraWinToolbars.RibbonTab
            x = tbRecordCardBaseToolBarManager.Ribbon.Tabs("Payments")
            Me.TortenixTeacherPayment.BuildRibbon(x)
            ' Changes inside the payment control reach the form through `FormDataChanged`.
            AddHandler Me.TortenixTeacherPayment.TortenixTeacherPaymentChanged, AddressOf FormDataChanged
        End If
        If Me.PaymentsDisplayed Then
            Exit Sub
        End If

        Me.TortenixTeacherPayment.Display(m_FunctionKey, Me.m_tblTeacher.TeacherID, New dShowPopupMenu(AddressOf Me.ShowPopupMenu))
        PaymentsDisplayed = True
    End Sub

#End Region

#Region "TeacherActivity"

    Private Sub dgActivities_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

    ''' <summary>
    ''' `ActivityType` is skipped because it is derived from the activity, so filling it in does not
    ''' count as a user edit.
    ''' </summary>
    Private Sub dgActivities_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgActivities.AfterCellUpdate
        If e.Cell.Column.Key <> "ActivityType" Then
            Modified = True
        End If
        ' After an activity is chosen, its type is copied from the selected row of the combo that
        ' served as the cell's editor.
        If e.Cell.Column.Key = "Activity" Then
            e.Cell.Row.Cells("ActivityType").Value = CType(e.Cell.EditorComponentResolved, UltraCombo).SelectedRow.Cells("ActivityType").Value
        End If
    End Sub
    ''' <summary>
    ''' Cancels an edit before it commits when the typed text is not an item in the lookup list, or
    ''' when the activity is already used.
    ''' </summary>
    Private Sub dgActivities_BeforeCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) Handles dgActivities.BeforeCellUpdate
        Dim activityrow As UltraGridRow
        Select Case e.Cell.Column.Key
            Case "Activity"
                If Not cbxActivity.IsItemInList Then
                    e.Cancel = True
                    CoreFunctions.ShowErrorMessage("Please select an item from the list", "Activity")
                    Exit Sub
                End If
                ' The scan includes the row being edited, so choosing the activity that row
                ' already holds is also refused as a duplicate.
                For Each activityrow In dgActivities.Rows
                    If activityrow.Cells("Activity").Value = e.NewValue Then
                        e.Cancel = True
                        CoreFunctions.ShowErrorMessage("This activity is already declared", "Duplicate Activity")
                        Exit Sub
                    End If
                Next
            Case "FromAssessment"
                If Not cbxFromAssessment.IsItemInList Then
                    e.Cancel = True
                    CoreFunctions.ShowErrorMessage("Please select an item from the list", "From Assessment")
                    Exit Sub
                End If

            Case "ToAssessment"
                If Not cbxToAssessment.IsItemInList Then
                    e.Cancel = True
                    CoreFunctions.ShowErrorMessage("Please select an item from the list", "To Assessment")
                    Exit Sub
                End If
        End Select
    End Sub

#End Region

#Region "Contracts FTE"

    ''' <summary>
    ''' Adds a new FTE row for the date in the picker, unless an FTE with exactly that date value
    ''' already exists; in that case an error is shown and nothing is added.
    ''' </summary>
    Private Sub btnNewFTE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewFTE.Click
        Dim tblTeacherFTE As New DataObject.Models.tblTeacherFTE
        For Each aFTE As DataObject.Models.tblTeacherFTE In tblTeacher.tblTeacherFTEs
            If aFTE.FTEDate = dtpFTEDate.Value Then
                CoreFunctions.ShowErrorMessage("An FTE for this date already exists", "Add New FTE")
                Exit Sub
            End If
        Next
        tblTeacherFTE.TeacherID = tblTeacher.TeacherID
        tblTeacherFTE.FTEDate = dtpFTEDate.Value
        ' A new FTE starts at 1; the user can change it in the grid afterwards.
        tblTeacherFTE.FTE = 1
        tblTeacher.tblTeacherFTEs.Add(tblTeacherFTE)
        ' Resetting the binding source's data source makes `dgFTE` pick up the row just added to
        ' the collection.
        Me.bsFTE.DataSource = tblTeacher.tblTeacherFTEs
        Modified = True
    End Sub

#End Region

#Region "Contracts PayScale"

    Private Sub dgPayScales_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgPayScales.AfterCellUpdate
        Modified = True
    End Sub

#End Region
    ''' <summary>
    ''' `AndAlso` means the education parameters are read only when the status value is 1.
    ''' </summary>
    Private Sub optEmploymentStatus_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEmploymentStatus.ValueChanged
        'Show contract FTE panel with FTE vlues if it is an active contract employment status ="Contract."
        Me.pnlContractFTE.Visible = (optEmploymentStatus.Value = 1) AndAlso (ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseTeacherContracts)
    End Sub

    Private Sub dgFTE_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgFTE.AfterCellUpdate
        Modified = True
    End Sub

    Private Sub dgFTE_AfterRowsDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgFTE.AfterRowsDeleted
        Me.Modified = True
    End Sub
    ''' <summary>
    ''' Refuses a pay-scale effective date that already appears in any grid row, the edited row
    ''' included.
    ''' </summary>
    Private Sub dgPayScales_BeforeCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) Handles dgPayScales.BeforeCellUpdate
        Dim EffectiveDate As UltraGridRow
        Select Case e.Cell.Column.Key
            Case "EffectiveDate"
                For Each EffectiveDate In dgPayScales.Rows
                    If EffectiveDate.Cells("EffectiveDate").Value = e.NewValue Then
                        e.Cancel = True
                        CoreFunctions.ShowErrorMessage("This effective date is already declared", "Duplicate effective date")
                        Exit Sub
                    End If
                Next
        End Select
    End Sub
    ''' <summary>
    ''' Refuses an FTE date that already appears in any row of `dgFTE`, the edited row included;
    ''' this is the grid-side match for the check in `btnNewFTE_Click`.
    ''' </summary>
    Private Sub dgFTE_BeforeCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) Handles dgFTE.BeforeCellUpdate
        Dim FTE As UltraGridRow
        Select Case e.Cell.Column.Key
            Case "FTEDate"
                For Each FTE In dgFTE.Rows
                    If FTE.Cells("FTEDate").Value = e.NewValue Then
                        e.Cancel = True
                        CoreFunctions.ShowErrorMessage("This date is already declared", "Duplicate FTE date")
                        Exit Sub
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' The image dialog gets the teacher's name and the current photo. `Using` disposes the dialog
    ''' whether or not a new image is accepted.
    ''' </summary>
    Private Sub btnPhoto_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnPhoto.Click
        Using frmGetImage As New frmGetImage(False)
            Dim dr As System.Windows.Forms.DialogResult = frmGetImage.Display(Me.txtTeacherName.Text, Me.pbxPhoto.Image)
            ' Any result other than OK leaves the photo and the `Modified` flag unchanged.
            If dr <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            ' Only the picture box is updated here; the delete button, by contrast, also clears
            ' the contact's stored `Photo` at once.
            Me.pbxPhoto.Image = frmGetImage.GetImage()
            Me.Modified = True
        End Using
    End Sub

    ''' <summary>
    ''' Clears the photo both on screen and on the contact record, then marks the form modified.
    ''' </summary>
    Private Sub btnDeletePhoto_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnDeletePhoto.Click
        Me.pbxPhoto.Image = Nothing
        Me.tblTeacher.tblContact.Photo = Nothing
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' A right-click activates the row under the cursor, so the popup menu's commands act on the
    ''' clicked row.
    ''' </summary>
    Private Sub dgActivities_MouseClick(sender As Object, e As MouseEventArgs) Handles dgActivities.MouseClick
        If e.Button <> Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If
        Dim elemUI As Infragistics.Win.UIElement
        ' Hit-tests the grid at the click point; the row is found from the element's context,
        ' because the element itself may be a cell or another part of the row.
        elemUI = Me.dgActivities.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))

        If elemUI Is Nothing Then Exit Sub
        Dim row As UltraGridRow = CType(elemUI.GetContext(GetType(UltraGridRow)), UltraGridRow)
        If row Is Nothing = False Then row.Activate()
        ' The menu still opens when the click hit an element outside any row, such as a header;
        ' only the row activation is skipped.
        ShowPopupMenu("Activity_PopupMenuActivities")

    End Sub

    ''' <summary>
    ''' The same right-click pattern as the activities grid: the row under the cursor is activated,
    ''' then the pay-scale popup menu is shown.
    ''' </summary>
    Private Sub dgPayScales_MouseClick(sender As Object, e As MouseEventArgs) Handles dgPayScales.MouseClick
        If e.Button <> Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If

        Dim elemUI As Infragistics.Win.UIElement
        elemUI = Me.dgPayScales.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))
        If elemUI Is Nothing Then Exit Sub
        Dim row As UltraGridRow = CType(elemUI.GetContext(GetType(UltraGridRow)), UltraGridRow)
        If row Is Nothing = False Then row.Activate()
        ShowPopupMenu("PayScale_PopupMenuPayScales")

    End Sub
    ''' <summary>
    ''' The changed-date arguments are ignored; any change only marks the form modified.
    ''' </summary>
    Private Sub TortenixNonWorkingTime_Modified(ByVal firstDateChanged As Object, ByVal lastDateChanged As Object)
        Me.Modified = True
    End Sub

    Private Sub TortenixUserPublishProfile1_ProfileModified(ByVal sender As Object, ByVal e As System.EventArgs) Handles TortenixUserPublishProfile1.ProfileModified
        Me.Modified = True
    End Sub

    Private Sub TortenixTeacherPayment2_Modified(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    Private Sub chkLineManager_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLineManager.CheckedChanged
        'Show manager (reviewer) control only if line manager

        If chkLineManager.Checked Then
            cbxLineManager.Visible = True
        Else
            cbxLineManager.Visible = False
        End If

    End Sub

    Private Sub dgQualification_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles dgQualification.AfterCellUpdate
        Modified = True
    End Sub

    ''' <summary>
    ''' For each row, the type is taken from the first lookup entry with the same ID. If no entry
    ''' matches, `ActivityType` is left as it was.
    ''' </summary>
    Private Sub dgActivities_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles dgActivities.InitializeRow
        'This is executed once for every row
        'The Activity is determined from the ID, as the combo lookup
        'in the grid doesn't include live or retired activities
        'The activity type is being derived from the lookup list and is
        'looked up from the ID, not from the description as the teacher
        'activity cannot be modified.
        Dim bindList As System.ComponentModel.BindingList(Of DataObject.dtoActivityLookup) = CType(cbxActivity.DataSource, System.ComponentModel.BindingList(Of DataObject.dtoActivityLookup))
        For Each activity As DataObject.dtoActivityLookup In bindList
            ' Comparing nullable Guids gives Nothing when the cell is empty, and `If` treats that
            ' as False, so a row with no activity never matches.
            If activity.ID = CType(e.Row.Cells("Activity").Value, Guid?) Then
                e.Row.Cells("ActivityType").Value = activity.ActivityTypeDsc
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps each dropdown editor as wide as its grid column, so the dropdown lines up with the
    ''' cell after the grid is resized.
    ''' </summary>
    Private Sub dgActivities_Resize(sender As Object, e As EventArgs) Handles dgActivities.Resize
        ' Before the grid has been bound, its band has no columns and the lookups by key below
        ' would fail, so the handler exits early.
        If Me.dgActivities.DisplayLayout.Bands.Item(0).Columns.Count = 0 Then Exit Sub
        CType(Me.dgActivities.DisplayLayout.Bands.Item(0).Columns.Item("ToAssessment").EditorComponent, Infragistics.Win.UltraWinGrid.UltraCombo).Width = Me.dgActivities.DisplayLayout.Bands.Item(0).Columns.Item("ToAssessment").Width
        CType(Me.dgActivities.DisplayLayout.Bands.Item(0).Columns.Item("FromAssessment").EditorComponent, Infragistics.Win.UltraWinGrid.UltraCombo).Width = Me.dgActivities.DisplayLayout.Bands.Item(0).Columns.Item("FromAssessment").Width
        CType(Me.dgActivities.DisplayLayout.Bands.Item(0).Columns.Item("Activity").EditorComponent, Infragistics.Win.UltraWinGrid.UltraCombo).Width = Me.dgActivities.DisplayLayout.Bands.Item(0).Columns.Item("Activity").Width
    End Sub
End Class
