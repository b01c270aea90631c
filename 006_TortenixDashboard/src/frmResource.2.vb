' Drives the record card for a single resource item. Populate loads a tblResource by ID, or starts
' a new one, and displays it. UpdateData copies the controls back into that object. UpdateOK
' checks for duplicate references and serial numbers, saves hire/loan changes and then the
' resource, and refreshes the lookup list. The constructor builds the ribbon tabs and lookup
' combos and then wires every editable control to FormDataChanged. ToolBarClick routes ribbon
' commands to the notes editor, the repair commands and the hire/loan control in that order.
' Populate must run before UpdateData or UpdateOK, because both work on the tblResource it sets.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Printing
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinSchedule

Imports Tortenix
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy

Partial Public Class frmResource
    Inherits frmRecordCardBase

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Supplies the key stored in m_FunctionKey; every instance of this form uses the same fixed
    ''' value.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Resource"
    End Sub
#End Region

#Region "Class Variables"

    Private m_resourceRepairsLoaded As Boolean = False
    Private m_resourceHiresLoaded As Boolean = False

    ''' <summary>
    ''' Re-entry guard for FormClosing. It is True only while the handler's own second Close call
    ''' runs, so that pass is let through.
    ''' </summary>
    Private m_ModifiedCheckBeforeClose As Boolean = False

#End Region

#Region " Contructor "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The hire type value list has one entry, which maps the stored code "S" to the display
        ' text "School".
        vlHireType = New ValueList
        vlHireType.ValueListItems.Add("S", "School")

        'Add Hire Agreement Printing Function to List
        AddPrintMenuItem("HireAgreement", "Print Hire Agreement", "Print a Hire Agreement Document for the currently selected Hire", "Print", New dgetReportParameters(AddressOf getReportParameters), True)

        ' The hire/loan control builds its own tools into this tab. Its ResourceStatusChanged
        ' event is handled here, so status changes made inside that control reach this form.
        Dim RT As RibbonTab = AddRibbonTab("HireLoan", "Hire / Loan", False)
        TortenixResourceHireLoan1.BuildRibbon(RT, "R")
        AddHandler TortenixResourceHireLoan1.ResourceStatusChanged, AddressOf TortenixResourceHireLoan1_ResourceStatusChanged

        RT = AddRibbonTab("RepairDetails", "Repair Details", False)
        ' Merged repair tools carry the "RepairDetails_" prefix, and ToolBarClick matches that
        ' prefix in its Select Case keys.
        CoreFunctions.MergeToolbar("RepairDetails_", RT, tbRepair)

        RT = AddRibbonTab("Notes", "Notes", False)
        ' Notes tools get the "Notes_" prefix, and ToolBarClick offers every click to txtNotes
        ' before anything else.
        txtNotes.BuildRibbon("Notes_", RT, New dShowPopupMenu(AddressOf ShowPopupMenu))

        ComboLookup.LookupResourceType(cbxResourceType, False)

        ComboLookup.LookupResourceLocation(cbxLocation)

        ' The repairer combo is filled only when RepairerLookup returns a list; otherwise it stays
        ' empty.
        Using RP As New ResourceRepairs(Common.ConnectionKey)
            If RP.RepairerLookup(False) Is Nothing = False Then
                ComboLookup.LookupRepairer(cbxRepairer)
            End If
        End Using

        ' When the education parameter turns off resource locations, the location controls are
        ' hidden. UpdateData still reads cbxLocation.Value into the record either way.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseResourceLocation = False Then
            cbxLocation.Visible = False
            lblLocation.Visible = False
        End If

        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseResourceLocation = False Then
            lblLocation.Visible = False
            cbxLocation.Visible = False
        End If


        ' Handlers are attached after the combos are filled, so loading the lookups does not count
        ' as a user edit.
        Call AddHandlers()


        Me.ActiveControl = txtRefID

    End Sub

    ''' <summary>
    ''' The first close attempt is cancelled so pending repair grid edits can be committed. Close is
    ''' then called again with the guard set, which lets that nested close go ahead. The guard is
    ''' cleared afterwards, so a later attempt commits the grid again.
    ''' </summary>
    Private Sub frmResource_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If m_ModifiedCheckBeforeClose = False Then
            e.Cancel = True
            dgRepairs.UpdateData()
            m_ModifiedCheckBeforeClose = True
            Me.Close()
            m_ModifiedCheckBeforeClose = False
        End If

    End Sub


    Private Sub frmResource_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        InitialiseFunction()

    End Sub

#End Region

    ''' <summary>
    ''' Every editable control, plus the hire/loan control's HireLoanChanged event, reports changes
    ''' through one shared FormDataChanged handler.
    ''' </summary>
    Private Sub AddHandlers()

        AddHandler cbxResourceType.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxLocation.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.cbxRepairer.ValueChanged, AddressOf FormDataChanged

        AddHandler chkNoLongerHeld.CheckedChanged, AddressOf FormDataChanged
        AddHandler txtMake.TextChanged, AddressOf FormDataChanged
        AddHandler txtModel.TextChanged, AddressOf FormDataChanged
        AddHandler txtNotes.TextChanged, AddressOf FormDataChanged
        AddHandler txtOrderNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtRefID.TextChanged, AddressOf FormDataChanged
        AddHandler txtSerialNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtSupplier.TextChanged, AddressOf FormDataChanged
        AddHandler txtSupplierInvoiceNo.TextChanged, AddressOf FormDataChanged

        AddHandler txtCurrentValue.TextChanged, AddressOf FormDataChanged
        AddHandler txtOriginalValue.TextChanged, AddressOf FormDataChanged
        AddHandler txtOwner.TextChanged, AddressOf FormDataChanged

        AddHandler txtInsuranceValue.TextChanged, AddressOf FormDataChanged
        AddHandler txtInsuranceRef.TextChanged, AddressOf FormDataChanged
        AddHandler txtVariation.TextChanged, AddressOf FormDataChanged

        AddHandler txtLocationSection.TextChanged, AddressOf FormDataChanged

        AddHandler txtAccessories.TextChanged, AddressOf FormDataChanged
        AddHandler txtCondition.TextChanged, AddressOf FormDataChanged

        AddHandler dtpDisposalDate.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpPurchase.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpLastTested.ValueChanged, AddressOf FormDataChanged

        AddHandler optDisposedOfReason.ValueChanged, AddressOf FormDataChanged

        AddHandler TortenixResourceHireLoan1.HireLoanChanged, AddressOf FormDataChanged

    End Sub

#Region "Populate"

    ''' <summary>
    ''' Returns the ID of the displayed record. Because Guid is a value type, both "Return Nothing"
    ''' and "Exit Function" give the caller Guid.Empty when nothing could be shown.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        CurDisplayType = DisplayType

        ' With no resource types defined there is nothing valid to assign, so the method returns
        ' Guid.Empty before touching tblResource.
        If cbxResourceType.Rows.Count = 0 Then
            CoreFunctions.ShowErrorMessage("Please define one or more Resource Types before adding Resources", "Resource")
            Return Nothing

        End If


        If ID = Guid.Empty Then

            tblResource = New tblResource
            ' A new record takes whatever resource type the combo currently shows as its default.
            tblResource.ResourceType = CType(Me.cbxResourceType.Value, Guid)

            Exists = False

            ' Reference and serial number can be edited freely on a new record. On an existing
            ' record they are padlocked, as set below.
            PadlockExtender1.SetEnablePadlock(Me.txtRefID, EnableType.Enabled)
            PadlockExtender1.SetEnablePadlock(Me.txtSerialNo, EnableType.Enabled)


        Else

            Try

                ' The lookup view is synced to the requested ID before the record is fetched.
                SyncLookupView(ID)

                Using DA As New Resource(Common.ConnectionKey)
                    With DA
                        tblResource = .GetResource(ID)
                    End With
                End Using

                Exists = True

                PadlockExtender1.SetEnablePadlock(Me.txtRefID, EnableType.Padlocked)
                PadlockExtender1.SetEnablePadlock(Me.txtSerialNo, EnableType.Padlocked)

            Catch ex As Exception

                CoreFunctions.ShowErrorMessage(ex.Message, "Resource")

                Exit Function

            End Try

        End If


        ' If GetResource finds nothing, the form falls back to a blank new record instead of
        ' displaying nothing.
        If tblResource Is Nothing Then
            tblResource = New tblResource
            Exists = False
        End If

        RecordCardDTO = tblResource

        ' The returned ID comes from the record itself, so for a new record it is whatever
        ' ResourceID the new tblResource holds.
        ID = tblResource.ResourceID


        DisplayData()
        txtRefID.Focus()

        Return ID


    End Function

#End Region

#Region "Update Data"


    ''' <summary>
    ''' Copies every control into tblResource. UpdateOK saves this object as it stands, so
    ''' UpdateData must run first.
    ''' </summary>
    Public Overrides Sub UpdateData()

        ' The "Unspecified" entry is stored as Guid.Empty instead of its own combo value.
        If cbxResourceType.Text = "Unspecified" Then
            cbxResourceType.Value = Guid.Empty
        End If

        With tblResource
            .Notes = txtNotes.RTFText
            .Model = txtModel.Text
            .Make = txtMake.Text
            .RefID = txtRefID.Text
            .SerialNo = txtSerialNo.Text
            .Supplier = txtSupplier.Text
            .SuppliersInvoiceNo = txtSupplierInvoiceNo.Text
            .Owner = txtOwner.Text
            .OrderNo = txtOrderNo.Text
            .CurrentValue = txtCurrentValue.Value
            .OriginalValue = txtOriginalValue.Value
            .InsuranceValue = txtInsuranceValue.Value
            .InsuranceRef = txtInsuranceRef.Text

            .ResourceType = CType(cbxResourceType.Value, Guid)
            ' The status is read from the hidden label's text, which ToolBarClick updates when
            ' repairs are added or removed. The text must parse as an integer or the cast throws.
            .ResourceStatus = CType(lblResourceStatusInt.Text, Integer)
            .ResourceLocation = CType(cbxLocation.Value, Guid)
            .LocationSection = txtLocationSection.Text

            .Variation = txtVariation.Text
            .Condition = (txtCondition.Text)
            .Accessories = txtAccessories.Text
            ' Unchecked stores reason "U" and un-archives the record. Checked stores the selected
            ' disposal option and archives it.
            If chkNoLongerHeld.Checked = False Then
                .DisposedOfReason = "U"
                .Archive = False
            Else
                .DisposedOfReason = optDisposedOfReason.Value
                .Archive = True
            End If


            ' An empty date picker leaves the date as Nothing rather than a default date.
            If dtpDisposalDate.Value Is Nothing Then
                .DisposedOfDate = Nothing
            Else
                .DisposedOfDate = dtpDisposalDate.Value
            End If

            If dtpLastTested.Value Is Nothing Then
                .DateLastTested = Nothing
            Else
                .DateLastTested = dtpLastTested.Value
            End If

            If dtpPurchase.Value Is Nothing Then
                .PurchaseDate = Nothing
            Else
                .PurchaseDate = dtpPurchase.Value
            End If

            ' When the disposal group is visible, status is forced to 2, overriding the value just
            ' read from the label.
            If gbxReasonForDisposal.Visible = True Then
                .ResourceStatus = 2
            End If

        End With


        ' Pending repair grid edits are committed to their bound tblResourceRepair rows.
        dgRepairs.UpdateData()

    End Sub

#End Region

#Region "Validation"

    ''' <summary>
    ''' Validation is delegated entirely to Resource.ValidateResource, and its string is returned
    ''' unchanged.
    ''' </summary>
    Public Overrides Function ValidateData() As String

        Using DA As New Resource(Common.ConnectionKey)
            Return DA.ValidateResource(tblResource)
        End Using

    End Function


    Public Overrides Function UpdateOK() As Boolean

        ' A save without a resource type stops here, before any lookup or database write.
        If cbxResourceType.Value = Nothing Then
            CoreFunctions.Prompt("Please select a Resource Type", "Validate Resource", MessageBoxButtons.OK)
            Return False
        End If

        Using DA As New Resource(Common.ConnectionKey)

            ' Duplicate checks are skipped for a record marked deleted.
            If Not (tblResource.ChangeTracker.State = ObjectState.Deleted) Then

                Dim RL As New List(Of dtoResourceLookup)

                ' A blank or all-space reference skips the lookup, so an empty RefID never counts
                ' as a duplicate.
                If tblResource.RefID.Trim <> "" Then

                    RL = DA.ResourceLookup(False, "RefID", tblResource.RefID.Trim)

                    If RL.Count <> 0 Then

                        ' Every match is compared. It warns only when a match has the
                        ' same resource type and is a different record, so a record never clashes
                        ' with itself.
                        Dim RefDup As dtoResourceLookup = RL.Where(Function(O) O.ResourceType = tblResource.ResourceType AndAlso O.ID <> tblResource.ResourceID).FirstOrDefault
                        If RefDup Is Nothing = False Then

                            Select Case CoreFunctions.Prompt("The Resource reference you have entered has already been used for a " & RefDup.ResourceTypeDsc & " - Do you want to continue to save this record?", "Validate Resource", MessageBoxButtons.YesNoCancel)
                                Case Windows.Forms.DialogResult.Cancel, Windows.Forms.DialogResult.No
                                    Return False
                            End Select

                        End If

                    End If

                End If

                ' Same rule for serial numbers. For example, serial "A1" on another record of the
                ' same type prompts, but "A1" on a different type does not. Answering No or Cancel
                ' aborts the save.
                If tblResource.SerialNo.Trim <> "" Then

                    RL = DA.ResourceLookup(False, "SerialNo", tblResource.SerialNo.Trim)

                    If RL.Count <> 0 Then

                        Dim SerialDup As dtoResourceLookup = RL.Where(Function(O) O.ResourceType = tblResource.ResourceType AndAlso O.ID <> tblResource.ResourceID).FirstOrDefault
                        If SerialDup Is Nothing = False Then

                            Select Case CoreFunctions.Prompt("The Serial No you have entered has already been used for a " & SerialDup.ResourceTypeDsc & " - Do you want to continue to save this record?", "Validate Resource", MessageBoxButtons.YesNoCancel)
                                Case Windows.Forms.DialogResult.Cancel, Windows.Forms.DialogResult.No
                                    Return False
                            End Select

                        End If

                    End If

                End If

            End If

        End Using


        Try

            ' Hire/loan changes are saved first, and only when the control reports changes. A
            ' failure there aborts before the resource itself is written.
            If TortenixResourceHireLoan1.HasChanges Then

                If TortenixResourceHireLoan1.UpdateOK = False Then

                    Return False

                End If

            End If

            Using DA As New Resource(Common.ConnectionKey)
                DA.UpdateResource(UpdateContext, tblResource)
            End Using


            ' The lookup list is only kept in step in fullscreen mode. An existing record updates
            ' the current lookup row; a new record appends a row.
            If Me.CurDisplayType = formDisplayType.Fullscreen Then
                Dim LookupDTO As dtoResourceLookup

                If Exists = True Then
                    LookupDTO = LKbm.Current
                Else

                    LookupDTO = New dtoResourceLookup
                    LKView.Add(LookupDTO)

                End If

                LookupDTO.ID = tblResource.ResourceID
                LookupDTO.RefID = tblResource.RefID
                LookupDTO.SerialNo = tblResource.SerialNo
                LookupDTO.Make = tblResource.Make
                LookupDTO.Model = tblResource.Model
                LookupDTO.ResourceType = tblResource.ResourceType
                LookupDTO.ResourceTypeDsc = Me.cbxResourceType.Text
                LookupDTO.ResourceStatus = CType(lblResourceStatusInt.Text, Integer)
                LookupDTO.DisposedOfReason = tblResource.DisposedOfReason

                Dim HE As tblResourceHireLoanAssignment
                ' The current hire is the first assignment without a return date. If there is
                ' none, the name fields on an existing lookup row keep their previous values.
                HE = tblResource.tblResourceHireLoanAssignments.Where(Function(O) O.DateReturned Is Nothing).FirstOrDefault

                If HE Is Nothing = False Then
                    LookupDTO.HireContactName = HE.HirerName
                    LookupDTO.SchoolPupilHirePupilName = HE.PupilName
                End If

                ' Moving the binding position forward and back makes the binding manager redisplay
                ' the edited row. Restoring LKpos afterwards returns to the original row even at
                ' the end of the list.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos
            End If

            ' Modified is cleared only after a successful save. On any exception it stays set and
            ' False is returned.
            Modified = False

            Return True

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Resource Error")
            Return False
        End Try


    End Function

#End Region

    ''' <summary>
    ''' Returns True when the click was handled. Notes tools are tried first, then the repair keys,
    ''' then the hire/loan control.
    ''' </summary>
    Public Overrides Function ToolBarClick(ByVal e As ToolClickEventArgs) As Boolean

        If txtNotes.RibbonToolClick(e) = True Then
            Return True
        End If

        Select Case e.Tool.Key

            Case "RepairDetails_NewRepair"

                ' A new repair starts as sent today and not yet returned, and it puts the resource
                ' out of service.
                Dim RR As New tblResourceRepair

                RR.ResourceID = tblResource.ResourceID
                RR.ReturnedFromRepair = Nothing
                RR.SentToRepair = Date.Today

                tblResource.ResourceStatus = tblResource.ResourceStatusTypes.OutOfService
                ' The label is updated alongside the record because UpdateData reads the status
                ' back from the label text.
                lblResourceStatusInt.Text = tblResource.ResourceStatusTypes.OutOfService


                tblResource.tblResourceRepairs.Add(RR)
                DisplayStatus()

                Modified = True

                Return True

            Case "RepairDetails_RemoveRepair"

                If Me.dgRepairs.ActiveRow Is Nothing = False Then


                    Dim RR As tblResourceRepair = Me.dgRepairs.ActiveRow.ListObject

                    ' Removing a repair that has no return date makes the resource available
                    ' again. Removing an already returned repair leaves the status alone.
                    If RR.ReturnedFromRepair Is Nothing Then
                        tblResource.ResourceStatus = tblResource.ResourceStatusTypes.Available
                        lblResourceStatusInt.Text = tblResource.ResourceStatusTypes.Available
                    End If

                    RR.MarkAsDeleted()
                    DisplayStatus()
                    Modified = True

                End If

                ' The remove command counts as handled even when no repair row is active.
                Return True

            Case Else

                ' Any key not matched above is offered to the hire/loan control. False means no
                ' handler took the click.
                If TortenixResourceHireLoan1.RibbonToolClick(e) = True Then
                    Return True
                End If

                Return False

        End Select

    End Function

End Class
