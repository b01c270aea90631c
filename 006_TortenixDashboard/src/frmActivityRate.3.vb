' Implements the record card for an activity rate (a charge definition) and its list of dated
' charge amounts. The constructor builds the ribbon and applies finance parameters, Populate loads
' or creates the record, and DisplayData copies it into the controls. UpdateData writes the
' controls back before ValidateData and UpdateOK save through the ActivityRate data class. Ribbon
' buttons add or mark charge rows in the grid bound to the record's charge collection. Control
' edits reach the Modified flag through handlers attached in AddHandlers.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Partial Public Class frmActivityRate
    Inherits frmRecordCardBase

    ''' <summary>
    ''' Builds the form, wires its controls and shows it; Populate is expected to run afterwards to
    ''' fill in a record.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        'Setup Communication and Extract Menu
        Me.DefineCommunicationAndExtractMenuItems("{ActivityRateDsc}", "Activity Charges", Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblActivityRate"))

        ' The merged ribbon tools use the "ActivityRateCharge_" key prefix, which is what the
        ' Select Case in ToolBarClick matches on.
        Dim r As Infragistics.Win.UltraWinToolbars.RibbonTab = Me.AddRibbonTab("Home", "Home", True)
        Call MergeRibbon("ActivityRateCharge_", r, tbActivityRateCharge, 0)
        ComboLookup.LookupLedgerCode(Me.cbxLedgerCode)

        'initialise dto object handlers
        AddHandlers()

        ' The description box gets the initial focus, since it is the field the padlock extender
        ' guards in Populate.
        Me.ActiveControl = Me.txtActivityRateDsc

        Me.chkTuitionCredit.Visible = False


        ' Finance parameters are read once here to decide which optional fields this site sees.
        ' The reference is dropped afterwards because nothing else in the form reads it.
        Dim tblfinanceparm As DataObject.Models.tblParameterFinance = ParameterFinance.tblParameterFinance(Common.ConnectionKey)


        ' The short description box and its label are hidden together when the finance parameter
        ' is off.
        If Not tblfinanceparm.UseActivityRasteShortDsc Then
            Me.txtActivityRateShortDsc.Visible = False
            Me.lblActivityRateShortDsc.Visible = False
        End If

        ' The "DDRate" tab in tabRates is hidden unless alternate DD rates are turned on.
        If tblfinanceparm.UseAlternateDDRate = False Then tabRates.Tabs.Item("DDRate").Visible = False

        tblfinanceparm = Nothing

        Me.Show()
    End Sub

    ''' <summary>
    ''' Wires each editable control to a change handler so that user edits mark the record as
    ''' modified. Band options go to bandTypeChaged instead, because they also reshape the charge
    ''' grid.
    ''' </summary>
    Private Sub AddHandlers()
        'Add Change Handlers Here
        AddHandler Me.optChargeType.ValueChanged, AddressOf FormDataChanged

        AddHandler Me.txtActivityRateDsc.ValueChanged, AddressOf FormDataChanged
        ' Banding option and band-type radio changes rebuild the grid columns, not just set the
        ' Modified flag.
        AddHandler Me.optBandingOpt.ValueChanged, AddressOf bandTypeChaged
        AddHandler Me.rdoBTNone.CheckedChanged, AddressOf bandTypeChaged
        AddHandler Me.rdoBTProvisionDuration.CheckedChanged, AddressOf bandTypeChaged
        AddHandler Me.rdoBTProvisionNo.CheckedChanged, AddressOf bandTypeChaged
        AddHandler Me.rdoBTSessionDuration.CheckedChanged, AddressOf bandTypeChaged
        AddHandler Me.rdoBTSessionNo.CheckedChanged, AddressOf bandTypeChaged

        AddHandler Me.txtPupilDuration.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.txtPupilGroupDuration.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.chkAutoAdjustcharge.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.chkTuitionCredit.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.OptBillByMethod.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.chkNoPayerRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.chkNoEnrolmentFee.CheckedChanged, AddressOf FormDataChanged

        AddHandler Me.optLessonType.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.txtActivityRateShortDsc.TextChanged, AddressOf FormDataChanged
        AddHandler Me.cbxLedgerCode.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.chkTuitionCredit.CheckedChanged, AddressOf FormDataChanged

        ' Grid cell edits are routed to the form's own AfterCellUpdate handler, not to
        ' FormDataChanged.
        AddHandler dgActivityRateCharge.AfterCellUpdate, AddressOf dgActivityRateCharge_AfterCellUpdate
        AddHandler Me.chkSuppressAllDiscounts.CheckedChanged, AddressOf FormDataChanged

        AddHandler Me.txtActivityRateNotes.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.chkNoMultiDiscount.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.chkNoSiblingDiscount.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.chkNoActivityRemission.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.chkGroupFreeIfInSchoolLesson.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.chkGroupFreeIfInCentreLesson.CheckedChanged, AddressOf FormDataChanged

    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the chosen band type and refreshes which band controls are shown, then
    ''' flags the record as changed.
    ''' </summary>
    Private Sub bandTypeChaged(sender As Object, e As EventArgs)
        DefineGrid()
        RefreshBandTypeVisibility()
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' Loads the record for ID, or creates a new one when ID is Guid.Empty, then binds it to the
    ''' form and returns the key actually in use. On a load failure it shows an error and returns
    ''' without displaying data, giving back the default empty Guid.
    ''' </summary>
    Public Overrides Function Populate(DisplayType As formDisplayType, ID As Guid) As Guid

        Me.CurDisplayType = DisplayType

        ' New records default to type "T", charge type "H", multi-discount "N" and band type "N".
        ' The returned ID becomes the new record's generated key.
        If ID = Guid.Empty Then
            tblActivityRate = New tblActivityRate
            Exists = False
            ID = tblActivityRate.ActivityRate
            tblActivityRate.ActivityRateType = "T"
            tblActivityRate.ChargeType = "H"
            tblActivityRate.MultiActivityDiscountType = "N"
            tblActivityRate.BandType = "N"
            Me.PadlockExtender1.SetEnablePadlock(Me.txtActivityRateDsc, EnableType.Add)
        Else
            'Populate the record
            Try
                ' The lookup list is moved to this ID before the load, so LKbm.Current points at
                ' this record when UpdateOK later edits the lookup entry.
                SyncLookupView(ID)

                Using _Rate As New ActivityRate(Common.ConnectionKey)
                    tblActivityRate = _Rate.GetActivityRate(ID)
                End Using

                Exists = True
                Me.PadlockExtender1.SetEnablePadlock(Me.txtActivityRateDsc, EnableType.Edit)
            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Charge")
                Exit Function
            End Try

            ' For a saved record the editable charge-for option is replaced by fixed label text.
            ' Types "T" and "P" also switch the group-duration field and the pupil-duration
            ' caption.
            If Exists Then
                optChargeFor.Visible = False
                lblChargeFor.Visible = True
                Select Case tblActivityRate.ActivityRateType

                    Case "H"
                        lblChargeFor.Text = "Charge for Resource Hire"

                    Case "G"
                        lblChargeFor.Text = "Charge for Group Membership"

                    Case "T"
                        lblChargeFor.Text = "Charge for Teacher(s)"
                        Me.txtPupilGroupDuration.Visible = True
                        Me.lblPupilGroupDuration.Visible = True
                        lblPupilDuration.Text = "Duration Per Pupil"

                    Case "P"
                        lblChargeFor.Text = "Charge for Pupil"
                        Me.txtPupilGroupDuration.Visible = False
                        Me.lblPupilGroupDuration.Visible = False
                        lblPupilDuration.Text = "Duration Per Pupil/Group"

                    Case "C"
                        lblChargeFor.Text = "Charge for Coach"
                    Case "S"
                        lblChargeFor.Text = "Charge for Subscription"

                End Select
            Else
                optChargeFor.Visible = True
                lblChargeFor.Visible = False
            End If

        End If

        ' A second guard in case the load returned Nothing: the same defaults as a new record are
        ' applied, so DisplayData always has an object to read.
        If tblActivityRate Is Nothing Then
            tblActivityRate = New tblActivityRate
            Exists = False
            ID = tblActivityRate.ActivityRate
            tblActivityRate.ActivityRateType = "T"
            tblActivityRate.ChargeType = "H"
            tblActivityRate.MultiActivityDiscountType = "N"
            tblActivityRate.BandType = "N"
        End If


        ' The base class receives the same object as the form's field, and DisplayData then reads
        ' from it.
        Me.RecordCardDTO = tblActivityRate
        DisplayData()
        RefreshBandTypeVisibility()
        Return ID
    End Function
    ''' <summary>
    ''' Progress callback for charge updates, taking a fraction from 0 to 1. For example, 0.42 shows
    ''' 42, while anything above 0.99 is shown as 100 with a completion message. DoEvents lets the
    ''' form repaint during the long-running update.
    ''' </summary>
    Public Sub percentageCompleted(ByVal percentage As Double)
        If percentage > 0.99 Then
            ProgressValue = 100
            ProgressText = "Charges Updated."
        Else
            ProgressValue = percentage * 100

        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Passes percentageCompleted as the progress delegate to the two-argument
    ''' UpdateProvisionCharges overload.
    ''' </summary>
    Public Sub UpdateProvisionCharges(ActivityRate As Integer)
        Using tsched As New Schedule(Common.ConnectionKey)

            UpdateProvisionCharges(ActivityRate, New dPercentageCompleted(AddressOf percentageCompleted))

        End Using

    End Sub

    ''' <summary>
    ''' Validation is done by the data layer against the current tblActivityRate object, so
    ''' UpdateData should already have copied the controls into it.
    ''' </summary>
    Public Overrides Function ValidateData() As String
        Using _Activity As New ActivityRate(Common.ConnectionKey)
            Return _Activity.ValidateActivityRate(tblActivityRate)
        End Using
    End Function
    ''' <summary>
    ''' Saves the record and returns True, or shows the exception text and returns False on failure.
    ''' In edit mode, and unless the record is marked deleted, the lookup list entry is updated
    ''' first: the current entry for a saved record, or a newly added entry for a new one.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        Try

            If Me.CurDisplayType = formDisplayType.EditData Then
                If Not tblActivityRate.ChangeTracker.State = DataObject.Models.ObjectState.Deleted Then
                    'get code to refresh list
                    Dim itmLookup As Tortenix.DataObject.dtoActivityRateLookup
                    If Exists Then
                        itmLookup = CType(LKbm.Current, DataObject.dtoActivityRateLookup)
                    Else
                        itmLookup = New Tortenix.DataObject.dtoActivityRateLookup
                        LKView.Add(itmLookup)

                    End If

                    itmLookup.ID = tblActivityRate.ActivityRate
                    itmLookup.ActivityRateDsc = tblActivityRate.ActivityRateDsc
                    itmLookup.ActivityRateType = tblActivityRate.ActivityRateType
                    ' The position is stepped to a neighbour and back again, forward when a next
                    ' item exists and backward for the last item. This makes the binding manager
                    ' re-read the current entry so the edited description and type appear in the
                    ' list.
                    If LKbm.Position < LKbm.Count - 1 Then
                        LKbm.Position += 1
                        LKbm.Position -= 1
                    Else
                        LKbm.Position -= 1
                        LKbm.Position += 1
                    End If
                End If
            End If

            Using _Activity As New ActivityRate(Common.ConnectionKey)
                _Activity.UpdateActivityRate(Me.UpdateContext, tblActivityRate)
            End Using

            ' The Modified flag is only cleared after the save call returns without throwing.
            Me.Modified = False
            Return True


        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Copies the record's fields into the controls and binds the charge grid. Setting control
    ''' values fires the change handlers attached in AddHandlers, so Modified is reset to False at
    ''' the very end.
    ''' </summary>
    Private Sub DisplayData()
        With tblActivityRate
            txtPupilDuration.Value = .PupilDuration

            txtActivityRateDsc.Text = .ActivityRateDsc
            optChargeFor.Value = .ActivityRateType
            optChargeType.Value = .ChargeType
            optMultiDiscount.Value = .MultiActivityDiscountType
            OptBillByMethod.Value = .ChargeScheduleOrActual
            chkNoEnrolmentFee.Checked = .NoEnrolmentFee
            chkTuitionCredit.Checked = .CreditBased
            chkSuppressAllDiscounts.Checked = .SuppressAllDiscount
            chkAutoAdjustcharge.Checked = .PreviousChargeAdjustment

            Me.txtActivityRateShortDsc.Text = .ActivityRateShortDsc
            Me.cbxLedgerCode.Value = .LedgerCodeID
            ' Band type codes map to radios: N none, S session number, P provision number, X
            ' session duration, Y provision duration, C coach stop number. Any other code leaves
            ' no radio set.
            Select Case .BandType
                Case "N"
                    rdoBTNone.Checked = True
                Case "S"
                    rdoBTSessionNo.Checked = True
                Case "P"
                    rdoBTProvisionNo.Checked = True
                Case "X"
                    rdoBTSessionDuration.Checked = True
                Case "Y"
                    rdoBTProvisionDuration.Checked = True
                Case "C"
                    rdoBTPCoachStopNo.Checked = True

            End Select

            ' The single stored discount figure goes to the percentage box for "P" and the value
            ' box for "V"; for "N" neither box is filled.
            Select Case .MultiActivityDiscountType
                Case "P"
                    txtMultiDiscPercentage.Value = .MultiActivityDiscount
                Case "V"
                    txtMultiDiscValue.Value = CDec(.MultiActivityDiscount)
            End Select

            ' An empty ledger code is replaced by the first lookup row, so an unset record shows a
            ' ledger code that UpdateData will then save.
            If CType(Me.cbxLedgerCode.Value, Guid) = Guid.Empty Then
                Me.cbxLedgerCode.SelectedRow = Me.cbxLedgerCode.Rows(0)
            End If

            Me.optLessonType.Value = .LessonType
            ' The banding option is the code "P" when progressive banding is on and "S" otherwise;
            ' UpdateData reverses this mapping.
            If .UseProgressiveBanding Then
                optBandingOpt.Value = "P"
            Else
                optBandingOpt.Value = "S"
            End If


            chkNoPayerRemission.Checked = .NoPayerRemission

            chkNoMultiDiscount.Checked = .NoMultiDiscount
            chkNoSiblingDiscount.Checked = .NoSiblingDiscount
            chkNoActivityRemission.Checked = .NoActivityRemission
            chkGroupFreeIfInCentreLesson.Checked = .GroupFreeIfInCentreLesson
            chkGroupFreeIfInSchoolLesson.Checked = .GroupFreeIfInSchoolLesson

            Me.txtActivityRateNotes.Value = .ActivityRateNotes

        End With
        ' The grid's binding source is the record's own charge collection, so grid edits and
        ' ToolBarClick additions change the record directly.
        BSActivityRateCharge.DataSource = tblActivityRate.tblActivityRateCharges
        Me.refreshActivityRateChargeFilter()
        DefineGrid()
        Me.txtActivityRateDsc.Focus()
        Me.Modified = False
    End Sub


    ''' <summary>
    ''' Writes the controls back into tblActivityRate, reversing the mappings in DisplayData, and
    ''' then commits pending grid edits.
    ''' </summary>
    Public Overrides Sub UpdateData()
        With Me.tblActivityRate
            'update display values
            .ActivityRateDsc = txtActivityRateDsc.Text
            .ActivityRateType = CType(Me.optChargeFor.Value, String)
            .ChargeScheduleOrActual = CType(OptBillByMethod.Value, String)
            .LedgerCodeID = CType(Me.cbxLedgerCode.Value, Guid)
            .ActivityRateShortDsc = txtActivityRateShortDsc.Text
            .NoEnrolmentFee = chkNoEnrolmentFee.Checked
            .CreditBased = chkTuitionCredit.Checked
            ' The radios are checked in order, and the first checked one sets the band code. If
            ' none is checked, the existing BandType is kept.
            If rdoBTNone.Checked Then
                .BandType = "N"
            ElseIf rdoBTSessionNo.Checked Then
                .BandType = "S"
            ElseIf rdoBTProvisionNo.Checked Then
                .BandType = "P"
            ElseIf rdoBTSessionDuration.Checked Then
                .BandType = "X"
            ElseIf rdoBTProvisionDuration.Checked Then
                .BandType = "Y"
            ElseIf rdoBTPCoachStopNo.Checked Then
                .BandType = "C"
            End If

            If optBandingOpt.Value = "S" Then
                .UseProgressiveBanding = False
            Else
                .UseProgressiveBanding = True
            End If
            ' Charge-for "C" always stores charge type "S", whatever optChargeType shows.
            If optChargeFor.Value = "C" Then
                .ChargeType = "S"
            Else
                .ChargeType = CType(optChargeType.Value, String)
            End If


            ' The charge-type group box is shown for types "T" and "P" and hidden for "G" and "H".
            ' Other types leave its visibility unchanged.
            Select Case .ActivityRateType
                Case "T", "P"
                    Me.gbxChargeType.Visible = True


                Case "G", "H"
                    gbxChargeType.Visible = False

            End Select
            .LessonType = CType(optLessonType.Value, String)
            .MultiActivityDiscountType = CType(Me.optMultiDiscount.Value, String)
            ' The discount amount follows the option: "V" takes the value box, "P" takes the
            ' percentage box, and "N" stores 0.
            Select Case CChar(optMultiDiscount.Value)
                Case "V"c
                    .MultiActivityDiscount = Convert.ToSingle(txtMultiDiscValue.Value)
                Case "P"c
                    .MultiActivityDiscount = CType(txtMultiDiscPercentage.Value, Single)
                Case "N"c
                    .MultiActivityDiscount = 0
            End Select


            ' The pupil duration is stored as a Short, so the control's value must fit that range.
            .PupilDuration = CType(txtPupilDuration.Value, Short)

            .NoPayerRemission = chkNoPayerRemission.Checked
            .SuppressAllDiscount = chkSuppressAllDiscounts.Checked
            .PreviousChargeAdjustment = chkAutoAdjustcharge.Checked
            .NoMultiDiscount = chkNoMultiDiscount.Checked
            .NoSiblingDiscount = chkNoSiblingDiscount.Checked
            .NoActivityRemission = chkNoActivityRemission.Checked

            .GroupFreeIfInCentreLesson = chkGroupFreeIfInCentreLesson.Checked
            .GroupFreeIfInSchoolLesson = chkGroupFreeIfInSchoolLesson.Checked

            .ActivityRateNotes = Me.txtActivityRateNotes.Text
        End With

        dgActivityRateCharge.UpdateData()
    End Sub

    ''' <summary>
    ''' If the funding tabs cannot be defined, the form closes during Load instead of showing.
    ''' </summary>
    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
        If Not DefineFundingTabs() Then
            Me.Close()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Handles the charge grid's ribbon buttons and returns True when the key was handled here. Any
    ''' other key returns False.
    ''' </summary>
    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Dim toolkey As String = e.Tool.Key

        Select Case toolkey

            Case "ActivityRateCharge_NewChargeAmount"

                ' A new charge takes the form's current DD rate and funding filters, so it appears
                ' under the filtered view. Its effective date is today and it belongs to this
                ' record.
                Dim tblActivityRateCharge As New tblActivityRateCharge
                tblActivityRateCharge.ActivityRate = tblActivityRate.ActivityRate
                tblActivityRateCharge.DDRate = Me.DDRateFilter
                tblActivityRateCharge.Funding = Me.FundingFilter
                tblActivityRateCharge.EffectiveDate = Now.Date
                tblActivityRate.tblActivityRateCharges.Add(tblActivityRateCharge)

                'refresh Activity Rate Charge data.
                Me.dgActivityRateCharge.DataBind()

                ' The sort is reapplied after rebinding so the new row takes its sorted place.
                Me.dgActivityRateCharge.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)

                Me.Modified = True
                Return True

            Case "ActivityRateCharge_RemoveChargeAmount"

                ' Nothing happens without an active row, but the key still counts as handled.
                If dgActivityRateCharge.ActiveRow IsNot Nothing Then
                    Dim tblActivityRateCharge = CType(Me.dgActivityRateCharge.ActiveRow.ListObject, tblActivityRateCharge)
                    ' The charge is marked as deleted rather than removed from the collection.
                    ' Filters are then refreshed and the grid rebound so the view reflects its new
                    ' state.
                    tblActivityRateCharge.MarkAsDeleted()
                    Me.dgActivityRateCharge.DisplayLayout.RefreshFilters()
                    Me.dgActivityRateCharge.DataBind()

                    Me.Modified = True
                End If
                Return True

        End Select

        Return False
    End Function

End Class
