' Edits an activity plan in a modal dialog. Display fills the lookups and controls from the passed
' plan and works out the charge options. It then clears the modified flag and attaches change
' handlers before showing the dialog. ApplyChanges validates the inputs and writes them back into
' the same plan object. It then passes that plan, with a flag saying whether the time-based rate
' changed, to the caller's delegate and closes. The plan, the delegate and the owner type are kept
' in fields between these calls.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Newtonsoft.Json
Imports Tortenix.CoreV4

Public Class frmActivityPlanMaintain
    Inherits frmEditBase

    ''' <summary>
    ''' Callback that ApplyChanges invokes with two arguments: the updated plan, and a Boolean that
    ''' is True when the time-based rate changed.
    ''' </summary>
    Private m_dActivityPlanUpdated As [Delegate]
    Private m_tblActivityPlan As tblActivityPlan
    ''' <summary>
    ''' Owner type code from Display. "G" hides the payment panel and filters the activity list. Any
    ''' value other than "T" hides the plan when its venue changes.
    ''' </summary>
    Private m_OwnerType As String

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "ActivityPlanMaintain"
    End Sub

    Overloads Sub Display(ByVal Ownertype As String, ByVal tblActivityPlan As tblActivityPlan, ByVal CustomerName As String, ByVal dActivityPlanUpdated As [Delegate])
        ' The rate list is filled first because RefreshChargeOptions may set its value from the
        ' plan's rate.
        ComboLookup.LookupActivityRate(Me.cbxActivityRateSchool, "T", False)

        Me.m_tblActivityPlan = tblActivityPlan
        Me.m_dActivityPlanUpdated = dActivityPlanUpdated
        Me.m_OwnerType = Ownertype

        If m_OwnerType = "G" Then
            pnlPayment.Visible = False
            ComboLookup.LookupActivity(Me.cbxActivity, "G")
        Else
            ComboLookup.LookupActivity(Me.cbxActivity)
        End If

        With tblActivityPlan
            Me.txtActivityPlanDsc.Value = .ActivityPlanDsc
            Me.cbxActivity.Value = .Activity
            Me.chkAutoDiarise.Checked = .AutoDiarise
            Me.txtCustomerOrderNo.Value = .CustomerOrderNo
        End With

        ' For non-pupil activities the venue control is set up but hidden, and ApplyChanges never
        ' reads it. For a pupil activity it shows the plan's venue, a centre or a school.
        If m_tblActivityPlan.PupilActivity = False Then
            Me.TortenixVenue1.Visible = False
            Me.TortenixVenue1.Display()
            Me.TortenixVenue1.VenueOptional = False
        Else
            Me.TortenixVenue1.SetVenue(If((m_tblActivityPlan.VenueContactCategory And ContactCategoryEnum.Centre) = ContactCategoryEnum.Centre, "C", "S"), m_tblActivityPlan.VenueContactID, m_tblActivityPlan.VenueRoom, m_tblActivityPlan.VenueDsc)
        End If

        ' Charge basis is shown but not editable here. RefreshChargeOptions only checks the radio
        ' that matches the plan.
        Me.rdoByPupil.Enabled = False
        Me.rdoByTime.Enabled = False
        Me.rdoByPupilPayer.Enabled = False

        Me.lblTitle.Text = CustomerName

        Me.RefreshChargeOptions()

        ' Checking a radio in RefreshChargeOptions fires rdoByTime_CheckedChanged, which sets
        ' Modified, so the flag is cleared afterwards. The other handlers are attached only now,
        ' so filling the controls above does not mark the form as changed.
        Me.Modified = False
        Me.Addhandlers()
        Me.ShowDialog()
    End Sub

    Public Sub RefreshChargeOptions()
        Using dProvisionType As New ProvisionType(Common.ConnectionKey)
            Me.lblProvisionType.Text = dProvisionType.GetProvisionTypeDsc(Me.m_tblActivityPlan.ProvisionType)
        End Using

        Using dBillingType As New BillingType(Common.ConnectionKey)
            Me.lblBillingType.Text = dBillingType.GetBillingTypeDsc(Me.m_tblActivityPlan.BillingType)
        End Using

        ' Applies only to venue categories with bit 16 or bit 8 set. The rate list is hidden
        ' first, and checking rdoByTime then fires the handler that shows it again, so it stays
        ' visible only for time charging. With no customer contact the charge is by pupil payer.
        ' Otherwise ChargeBasis "T" means by time and anything else means by pupil.
        If (Me.m_tblActivityPlan.VenueContactCategory And 16) = 16 OrElse (Me.m_tblActivityPlan.VenueContactCategory And 8) = 8 Then
            Me.cbxActivityRateSchool.Visible = False
            If Me.m_tblActivityPlan.CustomerContactID.HasValue Then
                If Me.m_tblActivityPlan.ChargeBasis = "T" Then
                    Me.rdoByTime.Checked = True
                    Me.cbxActivityRateSchool.Value = Me.m_tblActivityPlan.ActivityRate1
                Else
                    Me.rdoByPupil.Checked = True
                End If
            Else
                Me.rdoByPupilPayer.Checked = True
            End If
            ' With bit 16 set but not bit 8, the radios are hidden, though one of them is still
            ' checked.
            If (Me.m_tblActivityPlan.VenueContactCategory And 8) <> 8 Then
                Me.rdoByPupil.Visible = False
                Me.rdoByTime.Visible = False
                Me.rdoByPupilPayer.Visible = False
            End If
        End If

    End Sub

    Private Sub Addhandlers()

        AddHandler Me.cbxActivity.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.txtActivityPlanDsc.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.txtCustomerOrderNo.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.cbxActivityRateSchool.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.chkAutoDiarise.CheckedChanged, AddressOf FormDataChanged
        ' Recomputes the charge options from the stored plan each time the centre option toggles.
        AddHandler Me.TortenixVenue1.rdoCentre.CheckedChanged, AddressOf RefreshChargeOptions
    End Sub


    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Every check below runs before the plan is touched, so a failed check shows a message and
    ''' returns with the plan unchanged.
    ''' </summary>
    Public Overrides Sub ApplyChanges()
        Dim bChangeChargeRate As Boolean = False

        If Me.txtActivityPlanDsc.Text = "" Then
            CoreFunctions.ShowErrorMessage("Please enter an activity plan description", "Activity Plan")
            Exit Sub
        End If


        If Me.cbxActivity.Value Is Nothing Or cbxActivity.IsItemInList = False Then
            CoreFunctions.ShowErrorMessage("Please select a valid activity", "Activity Plan")
            Exit Sub
        End If


        If Me.rdoByTime.Checked = True Then
            If Me.cbxActivityRateSchool.Value Is Nothing Or cbxActivityRateSchool.IsItemInList = False Then
                CoreFunctions.ShowErrorMessage("Please select a valid charge", "Activity Plan")
                Exit Sub
            End If
            ' Example: a stored rate A with B selected sets bChangeChargeRate to True. The
            ' selected rate is written back in either case.
            If Me.m_tblActivityPlan.ActivityRate1 <> Me.cbxActivityRateSchool.Value Then
                bChangeChargeRate = True
            End If
            Me.m_tblActivityPlan.ActivityRate1 = Me.cbxActivityRateSchool.Value
        End If

        If Me.m_tblActivityPlan.PupilActivity Then

            ' A venue change copies the selected room onto every diary venue of every schedule of
            ' every provision. If the venue is unchanged, the rooms are left alone even when the
            ' room selection differs.
            If Me.m_tblActivityPlan.VenueContactID <> Me.TortenixVenue1.SelectedVenueTypeId Then
                Me.m_tblActivityPlan.VenueContactID = Me.TortenixVenue1.SelectedVenueTypeId

                Dim sRoom As Nullable(Of Guid) = Me.TortenixVenue1.SelectedVenueRoom

                For Each item In m_tblActivityPlan.tblProvisions
                    For Each item1 In item.tblSchedules
                        For Each item2 In item1.tblDiaryVenues
                            item2.VenueRoom = sRoom
                        Next
                    Next
                Next

                If m_OwnerType <> "T" Then
                    m_tblActivityPlan.HideActivityPlan = True
                End If
            End If


        End If


        With m_tblActivityPlan
            .Activity = Me.cbxActivity.Value
            .ActivityPlanDsc = Me.txtActivityPlanDsc.Text
            .CustomerOrderNo = Me.txtCustomerOrderNo.Text
            .AutoDiarise = Me.chkAutoDiarise.Checked
        End With


        ' The delegate runs through Invoke on the form's thread before the form closes. The plan
        ' it receives is the same object given to Display, changed in place.
        Me.Invoke(Me.m_dActivityPlanUpdated, New Object() {m_tblActivityPlan, bChangeChargeRate})
        Me.Modified = False
        Me.Close()

    End Sub

    Private Sub rdoByTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoByTime.CheckedChanged, rdoByPupil.CheckedChanged, rdoByPupilPayer.CheckedChanged
        '**********************************************************
        'hide or show rate selection
        '**********************************************************
        If Common.Product.Key.ToString.ToLower <> "ensemblemanager" Then
            If Me.rdoByTime.Checked = True Then
                Me.cbxActivityRateSchool.Visible = True
            Else
                Me.cbxActivityRateSchool.Visible = False
            End If

            Me.Modified = True

        End If
    End Sub

End Class
