Imports Tortenix.Dashboard.Models
Imports System.ServiceModel
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4


Partial Public Class frmResource
    Inherits frmRecordCardBase

#Region " Class Level Variables "
#End Region

    Private Delegate Sub dShowPopupMenu(ByVal Key As String)

    Private Sub TabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabDetail.SelectedTabChanged

        Select Case e.Tab.Key
            Case "HireLoan"
                ' Check if the tab has been checked out then check if the 
                ' appropriate data has been loaded yet.

                If Modified AndAlso tblResource.ResourceID = Guid.Empty Then
                    ' The prompt appears only for a resource with no ID yet that also has pending
                    ' edits. An unmodified resource goes straight to loading.
                    If CoreFunctions.Question("You need to save the Resource before you can view the Resource's Hires. Would you like to save?", "Resource") = True Then
                        ' YES
                        ' Update the resource, then the repairs, changes will be saved by UpdateOK
                        UpdateData()
                        ' Carry out the base class update processing
                        UpdateOK()
                    Else
                        ' NO
                        ' Return to the "Resource Details" section
                        tabDetail.SelectedTab = tabResourceDetail.Tab
                        ' Switching back to the details tab raises this handler again, which hides
                        ' the extra ribbon tabs. Exit Sub stops this call from then showing the
                        ' HireLoan ribbon tab.
                        Exit Sub
                    End If
                Else
                    ' Load the hire/loans if necesary
                    If m_resourceHiresLoaded = False Then
                        ' DisplayData clears only the repairs flag, so once the hires are loaded
                        ' they stay loaded for the life of the form.
                        TortenixResourceHireLoan1.Display(Me.m_FunctionKey, Me.tblResource)
                        Me.m_resourceHiresLoaded = True
                    End If
                End If

                ' Only the ribbon tab belonging to the selected page is shown; the others are
                ' hidden.
                Me.HideRibbonTab("RepairDetails", "Home")
                Me.HideRibbonTab("Notes", "Home")
                Me.ShowRibbonTab("HireLoan", True)

            Case "RepairDetails"
                ' This check runs before the save prompt. With no repairers the repair grid's
                ' repairer lookup has nothing to show, so the handler leaves before loading
                ' repairs or switching the ribbon.
                If Me.cbxRepairer.Rows.Count = 0 Then
                    CoreFunctions.ShowErrorMessage("Please create a Repairer before assigning a Repair to a Resource.", "Resource Repair")
                    Exit Sub
                End If
                ' Check if the tab has been checked out then check if the 
                ' appropriate data has been loaded yet.

                If Me.Modified AndAlso tblResource.ResourceID = Guid.Empty Then
                    If CoreFunctions.Question("You need to save the Resource before you can view the Resource's Repair Details. Would you like to save?", "Resource") = True Then
                        ' YES
                        ' Update the resource, then the repairs, changes will be saved by UpdateOK
                        UpdateData()
                        ' Carry out the base class update processing
                        UpdateOK()
                    Else
                        ' NO
                        ' Return to the "Resource Details" section
                        tabDetail.SelectedTab = tabResourceDetail.Tab
                        ' Same as the hire tab: leave before the RepairDetails ribbon tab is
                        ' shown.
                        Exit Sub
                    End If
                Else
                    ' Load the repairs if necesary
                    If Not Me.m_resourceRepairsLoaded Then
                        ' The proxy is handed the resource itself. The grid reads repairs through
                        ' bsResourceRepair, which DisplayData binds to
                        ' tblResource.tblResourceRepairs.
                        Using oResourceRepair As New ResourceRepairs(Common.ConnectionKey)
                            oResourceRepair.GetResourceRepairs(Me.tblResource)
                        End Using
                        Me.m_resourceRepairsLoaded = True
                    End If
                End If

                Me.HideRibbonTab("HireLoan", "Home")
                Me.HideRibbonTab("Notes", "Home")
                Me.ShowRibbonTab("RepairDetails", True)

            Case "Notes"
                Me.HideRibbonTab("HireLoan", "Home")
                Me.HideRibbonTab("RepairDetails", "Home")
                Me.ShowRibbonTab("Notes", True)

            ' Any other page, including the details page, shows none of the contextual ribbon
            ' tabs.
            Case Else
                Me.HideRibbonTab("HireLoan", "Home")
                Me.HideRibbonTab("RepairDetails", "Home")
                Me.HideRibbonTab("Notes", "Home")

        End Select

    End Sub

    Private Sub chkNoLongerHeld_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNoLongerHeld.CheckedChanged

        ' Set the Status of the Resource depending on whether it is disposed of
        If chkNoLongerHeld.Checked Then
            ' Going to dispose of it, so show the Disposed Options and
            ' Disable all the tabs
            gbxReasonForDisposal.Visible = True
            tabHireLoan.Enabled = False
            tabRepairDetails.Enabled = False
            ' A new disposal defaults to today. Unchecking clears the date and puts the item back
            ' to Available, whatever its status was before.
            dtpDisposalDate.Value = Now.Date
            ' The status is written straight to the record; DisplayStatus then refreshes the
            ' labels and tools.
            Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.Disposed
        Else
            ' Not disposing of it, hide the Disposed Options and enable
            ' all the tabs
            gbxReasonForDisposal.Visible = False
            tabHireLoan.Enabled = True
            tabRepairDetails.Enabled = True
            dtpDisposalDate.Value = Nothing
            Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.Available
        End If

        DisplayStatus()

    End Sub

    ' Catch all the data change events
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Global Code
        Modified = True

    End Sub

    Private Sub dgRepairs_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles dgRepairs.AfterCellUpdate

        ' An empty ReturnedFromRepair cell means the item is still away (InRepair). Any value,
        ' including a date just entered, makes it Available.
        If e.Cell.Column.Key = "ReturnedFromRepair" Then
            ' Set the status of the resource to Available (0) or In Repair (1)
            ' depending on whether it has been returned from repair
            If e.Cell.Value Is Nothing Then
                Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.InRepair
            Else
                Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.Available
            End If
            DisplayStatus()
        End If
        ' This is set for every cell edit in the grid, not only the return date.
        Modified = True
    End Sub

    Private Sub dgRepairs_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgRepairs.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Displaying context/popup menu.
            ' See if there is a band or row under the context menu.

            Dim uiElement As Infragistics.Win.UIElement = dgRepairs.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))

            ' The menu is shown whenever the click lands on a grid element, even when no row is
            ' under it. In that case the previously active row stays active.
            If uiElement IsNot Nothing Then
                ' Get the row object from the context
                Dim row As UltraGridRow = uiElement.GetContext(GetType(UltraGridRow))

                If row IsNot Nothing Then
                    ' Make this row the active row 
                    row.Activate()
                End If
                ' Show the context menu
                ShowPopupMenu("RepairDetails_PopupMenuRepair")
            End If
        End If
    End Sub

#Region " Data Display "

    Private Sub DisplayData()
        ' Cleared so the repairs are fetched again the next time the repair tab is opened.
        Me.m_resourceRepairsLoaded = False

        Me.tabDetail.SelectedTab = Me.tabResourceDetail.Tab
        ' Set the text for the Status
        Me.DisplayStatus()

        ' This section has been modifed to work with fixed status code, rather than the present 
        ' structure used on the database

        If Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.Available Then
            'Only make the chkNoLongerHeld check box enabled if the Resource is Available
            Me.chkNoLongerHeld.Enabled = True
            ' This applies only when the item is Available. The disposal Select below sets the
            ' final check state either way.
            Me.chkNoLongerHeld.CheckState = CheckState.Unchecked
        End If

        ' Only "H" and "T" are labelled. Any other code leaves the label text unchanged.
        Select Case Me.tblResource.ResourceFunction

            Case "H"
                Me.lblResourceFunction.Text = "Hire"

            Case "T"
                Me.lblResourceFunction.Text = "Try Before You Buy"

        End Select

        Select Case Me.tblResource.DisposedOfReason
            ' Only "U" counts as still held. Any other code, including an empty one, is treated as
            ' disposed and is passed to the option set as it stands.
            Case "U"
                ' Setting Checked raises chkNoLongerHeld_CheckedChanged whenever the value
                ' changes. That handler rewrites ResourceStatus and the disposal date, so the
                ' disposal date must be restored from the record after this Select, not before.
                Me.chkNoLongerHeld.Checked = False
                Me.gbxReasonForDisposal.Visible = False

            Case Else
                ' Resource is in relation to a resource holder, so set the 
                ' check box item to be checked and all the associated panels
                ' to be visible
                Me.chkNoLongerHeld.Checked = True
                optDisposedOfReason.Value = Me.tblResource.DisposedOfReason
                Me.gbxReasonForDisposal.Visible = True
        End Select

        ' This must follow the disposal check box, because checking it has just set the date to
        ' today.
        If Me.tblResource.DisposedOfDate Is Nothing Then
            dtpDisposalDate.Value = DBNull.Value
        Else
            dtpDisposalDate.Value = Me.tblResource.DisposedOfDate.Value.ToString
        End If

        If Me.tblResource.DateLastTested Is Nothing Then
            dtpLastTested.Value = DBNull.Value
        Else
            Me.dtpLastTested.Value = Me.tblResource.DateLastTested.Value.ToString
        End If

        Me.txtSerialNo.Text = tblResource.SerialNo
        If Me.tblResource.PurchaseDate Is Nothing Then
            Me.dtpPurchase.Value = DBNull.Value
        Else
            ' ToShortDateString drops the time part of the purchase date.
            Me.dtpPurchase.Value = Me.tblResource.PurchaseDate.Value.ToShortDateString
        End If

        Me.txtModel.Text = tblResource.Model
        Me.txtMake.Text = tblResource.Make
        Me.txtOrderNo.Text = tblResource.OrderNo
        Me.txtSupplier.Text = tblResource.Supplier
        Me.txtSupplierInvoiceNo.Text = tblResource.SuppliersInvoiceNo

        Me.txtNotes.RTFText = tblResource.Notes

        Me.txtRefID.Text = tblResource.RefID
        Me.txtCurrentValue.Value = tblResource.CurrentValue
        Me.txtOriginalValue.Value = tblResource.OriginalValue
        Me.txtInsuranceValue.Value = tblResource.InsuranceValue
        Me.txtInsuranceRef.Text = tblResource.InsuranceRef
        Me.txtOwner.Text = tblResource.Owner
        Me.txtLocationSection.Text = tblResource.LocationSection
        Me.txtVariation.Text = tblResource.Variation

        With tblResource
            ' This overwrites the code that DisplayStatus wrote at the start of DisplayData with
            ' the record's own status value.
            Me.lblResourceStatusInt.Text = .ResourceStatus
            Me.cbxResourceType.Value = .ResourceType
            Me.cbxLocation.Value = .ResourceLocation
            Me.txtAccessories.Value = .Accessories
            Me.txtCondition.Value = .Condition
        End With

        ' Since there will be no repairs when adding it before we assign this 
        ' lookup with the default value before binding the data grid, otherwise
        ' it will throw an error as it cannot locate the item in the list.
        Using oResourceRepairer As New ResourceRepairs(Common.ConnectionKey)
            ' This runs only when the combo has rows, and it assumes the fresh lookup also returns
            ' at least one item.
            If cbxRepairer.Rows.Count > 0 Then cbxRepairer.Value = oResourceRepairer.RepairerLookup(Common.IncludeArchive).Item(0).ID
        End Using
        ' Set to unspecified if the value is Guid.Empty
        If CType(cbxResourceType.Value, Guid) = Guid.Empty Then
            ' Only the text is set; Value stays Guid.Empty.
            cbxResourceType.Text = "Unspecified"
        End If
        If CType(Me.cbxLocation.Value, Guid) = Guid.Empty Then
            ' Rows.Item(0) requires at least one location row; an empty location list throws here.
            Me.cbxLocation.SelectedRow = Me.cbxLocation.Rows.Item(0)
        End If

        ' Bound only after the repairer default is set, as the comment above explains.
        bsResourceRepair.DataSource = Me.tblResource.tblResourceRepairs


        ' Reset the modified flag to false after all the controls have been set
        Modified = False

    End Sub

#End Region

    ''' <summary>
    ''' This returns True only for "HireAgreement" with a qualifying active hire row. Any other key
    ''' returns False and leaves Arguments untouched.
    ''' </summary>
    Private Function getReportParameters(ByVal FunctionKey As String, ByVal Arguments As List(Of Object)) As Boolean

        Select Case FunctionKey

            Case "HireAgreement"
                ' ActiveRow is Nothing until a row in the hire grid is selected.
                If TortenixResourceHireLoan1.dgResourceHireLoan.ActiveRow IsNot Nothing Then

                    Dim tblResourceHireLoanAssignment As Tortenix.DataObject.dtoResourceHireLoan

                    ' Get the AssignmentRowID from the row held in the grid
                    tblResourceHireLoanAssignment = TortenixResourceHireLoan1.dgResourceHireLoan.ActiveRow.ListObject

                    ' Not (HireType <> "P" AndAlso HireType <> "S") is true for "P" or "S", so
                    ' with the OrElse the agreement is produced only for types "P", "S" and "X".
                    ' "T" and "C" get their own messages, and any other type falls through to the
                    ' generic prompt.
                    If Not (tblResourceHireLoanAssignment.HireType <> "P" AndAlso tblResourceHireLoanAssignment.HireType <> "S") OrElse tblResourceHireLoanAssignment.HireType = "X" Then

                        ' The three values are appended in the order ID, type, hirer name, after
                        ' whatever the list already holds.
                        Arguments.Add(tblResourceHireLoanAssignment.HireID)
                        Arguments.Add(tblResourceHireLoanAssignment.HireType)
                        Arguments.Add(tblResourceHireLoanAssignment.HirerName)
                        Return True
                    Else
                        If tblResourceHireLoanAssignment.HireType = "T" Then
                            CoreFunctions.ShowInformation("Hire Agreements are not available for Teacher Loans.", "Hire Agreement")
                            Return False
                        ElseIf tblResourceHireLoanAssignment.HireType = "C" Then
                            CoreFunctions.ShowInformation("Hire Agreements are not available for Centre Loans.", "Hire Agreement")
                            Return False
                        Else
                            CoreFunctions.ShowInformation("Please select a hire from the grid on the Hire/Loan tab for this resource.", "Hire Agreement")
                            Return False
                        End If

                    End If

                Else
                    CoreFunctions.ShowInformation("Please select a hire from the grid on the Hire/Loan tab for this resource.", "Hire Agreement")
                    Return False
                End If

        End Select

        Return False

    End Function

    ''' <summary>
    ''' Only Available and Disposed leave the check box enabled. Every other status, including an
    ''' unknown one, locks it. The hidden label receives codes 0 to 9, or -1 for an unknown status.
    ''' </summary>
    Private Sub DisplayStatus()

        ' If the resource status is 0, then it is Available
        ' If the status value is 1, then it is In repair
        ' If the status value is 2, then it is Disposed
        ' If the status value is 3, then it is with a Pupil
        ' If the status value is 4, then it is with a School for a Pupil


        If Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.Available Then

            ' Resource is Available
            lblResourceStatus.Text = "Available"
            lblResourceStatusInt.Text = "0"
            ' Make the disposed move tick box available
            chkNoLongerHeld.Enabled = True

        ElseIf Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.Disposed Then
            ' Resource is disposed of
            lblResourceStatus.Text = "Disposed"
            lblResourceStatusInt.Text = "2"
            ' Resource is disposed so alter the chkitem to say that it has 
            ' been moved into disposal
            chkNoLongerHeld.Enabled = True

        ElseIf Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.InRepair Then
            ' Resource is in repair
            lblResourceStatus.Text = "In Repair"
            lblResourceStatusInt.Text = "1"
            ' If the resource is in repair you cannot set it as disposed of or as available
            chkNoLongerHeld.Enabled = False
        ElseIf Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.AtCentre Then
            'Resource with a Centre
            lblResourceStatus.Text = "Loaned to a Centre"
            lblResourceStatusInt.Text = "6"
            chkNoLongerHeld.Enabled = False
        ElseIf Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.AtOrganisation Then
            ' Resource is with an Organisaton 
            lblResourceStatus.Text = "Hired or Loaned to an Organisation"
            lblResourceStatusInt.Text = "9"
            chkNoLongerHeld.Enabled = False
        ElseIf Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.AtPupil Then
            ' Resource is with a Pupil
            lblResourceStatus.Text = "Hired or Loaned to a Pupil"
            lblResourceStatusInt.Text = "3"
            chkNoLongerHeld.Enabled = False
        ElseIf Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.AtSchoolForPupil Then
            ' Resource is with a School for a Pupil
            lblResourceStatus.Text = "Hired or Loaned to School for a Pupil"
            lblResourceStatusInt.Text = "4"
            chkNoLongerHeld.Enabled = False
        ElseIf Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.AtSchool Then
            ' Resource is with a School
            lblResourceStatus.Text = "Hired or Loaned to a School"
            lblResourceStatusInt.Text = "5"
            chkNoLongerHeld.Enabled = False
        ElseIf Me.tblResource.ResourceStatus = Models.Resource.ResourceStatus.AtTeacher Then
            ' Resource with a Teacher
            lblResourceStatus.Text = "Loaned to Teacher"
            lblResourceStatusInt.Text = "8"
            chkNoLongerHeld.Enabled = False
        ElseIf tblResource.ResourceStatus = Models.Resource.ResourceStatus.Group Then
            lblResourceStatus.Text = "Loaned to a Group"
            lblResourceStatusInt.Text = "7"
            chkNoLongerHeld.Enabled = False
        Else
            ' Resource is in an unknown state
            lblResourceStatus.Text = "Unknown"
            lblResourceStatusInt.Text = "-1"
            chkNoLongerHeld.Enabled = False
        End If

        ' New repairs can be started only for an Available item, so an item already in repair, on
        ' hire or disposed cannot get a second one.
        Dim thisResourceIsAvailable As Boolean = False
        ' If Available then Toolvisiblibity for new repair button is true.
        If tblResource.ResourceStatus = Models.Resource.ResourceStatus.Available Then thisResourceIsAvailable = True
        SetToolVisibility("RepairDetails_NewRepair", thisResourceIsAvailable)


    End Sub
    ''' <summary>
    ''' The hire/loan control raises this when a hire changes the item's status, so the labels and
    ''' tools are refreshed.
    ''' </summary>
    Private Sub TortenixResourceHireLoan1_ResourceStatusChanged() Handles TortenixResourceHireLoan1.ResourceStatusChanged

        DisplayStatus()

    End Sub
End Class
