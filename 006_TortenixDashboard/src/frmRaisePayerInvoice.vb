' Raises payer invoices for the billing type, period and charge categories chosen on screen. The
' constructor embeds a billing-type selector control, fills the invoice-set list and hides options
' that the finance and education parameters switch off. StartProcess first rejects adhoc periods
' for non-tuition categories. It then checks that every selected category has been fully
' calculated, captures the choices into the private fields, and builds the period text and invoice
' set. Finally it passes all of this to DLInvoice.RaiseParentalInvoices along with progress
' callbacks. The BillingPeriodChanged handler keeps the period-text previews in step with the
' selector.
Imports CoreV4 = Tortenix.CoreV4
Imports DO18 = Tortenix.DataObject

Public Class frmRaisePayerInvoice

    ''' <summary>
    ''' Category flags copied from the checkboxes in StartProcess and passed straight to
    ''' RaiseParentalInvoices. If a run stops at a failed check, flags for later categories keep
    ''' their values from the previous run.
    ''' </summary>
    Private SchoolDirect, CentreDirect, GroupDirect As Boolean
    Private InstrumentHire As Boolean
    Private Sponsorship As Boolean
    Private Subscription As Boolean
    Private IncludeEvents As Boolean
    ''' <summary>
    ''' Set by whichever period-text radio button is checked. If none is checked, it keeps its
    ''' earlier value, which is Nothing on the first run.
    ''' </summary>
    Private PeriodText As String
    Private InvoiceSetId As Guid
    ''' <summary>
    ''' Declared WithEvents so that TortenixBillingType_BillingPeriodChanged is wired to the
    ''' selector's event.
    ''' </summary>
    Private WithEvents TortenixBillingType As TortenixBillingType

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "RaisePayerInvoice"
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.TortenixBillingType = New TortenixBillingType
        ' The setting is applied before the control is added to the panel and shown with Display.
        Me.TortenixBillingType.AdhocActivityPlanRequired = True
        ' The list is filled even when invoice sets are switched off, because StartProcess then
        ' takes its first row as the default set.
        ComboLookup.LookupInvoiceSet(cbxInvoiceSet)
        Me.pnlBillingType.Controls.Add(Me.TortenixBillingType)
        Me.TortenixBillingType.Display()

        ' The parameter records are read here only to decide visibility. StartProcess reads them
        ' again when it runs.
        Dim pf As DO18.Models.tblParameterFinance = ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey)
        Dim pe As DO18.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey)

        Me.txtInvoiceTitle.Text = pf.DirectInvoiceTitle
        ' Hiding a checkbox leaves its Checked value unchanged. That is why the adhoc test in
        ' StartProcess pairs each optional checkbox with its parameter flag.
        If Not pe.UseSubscriptions Then
            Me.chkSubscriptions.Visible = False
        End If
        If Not pe.UseResources Then
            Me.chkResourceHire.Visible = False
        End If

        If Not pe.UseSponsors Then
            Me.chkIncludeSponsorship.Visible = False
        End If
        If Not pf.UseInvoiceSets Then
            Me.lblInvoiceSet.Visible = False
            Me.cbxInvoiceSet.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Returns False when validation stops the run, with the reason shown to the user. Returns True
    ''' once invoices have been raised, even when none were produced.
    ''' </summary>
    Public Overrides Function StartProcess() As Boolean

        Dim pf As DO18.Models.tblParameterFinance = ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey)
        Dim pe As DO18.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey)

        ' A period type of "U" allows only the two tuition categories. For example, "U" with Group
        ' Direct checked shows the message and returns False. "U" with Sponsorship checked but
        ' UseSponsors off passes this test, because the parameter flag masks the hidden checkbox.
        If Me.TortenixBillingType.BillingPeriodType = "U" AndAlso (chkGroupDirect.Checked OrElse
            (chkIncludeSponsorship.Checked AndAlso pe.UseSponsors) OrElse
            (chkResourceHire.Checked AndAlso pe.UseResources) OrElse
            (chkSubscriptions.Checked AndAlso pe.UseSubscriptions)) Then

            CoreV4.CoreFunctions.ShowMessage("Adhoc Billing Types can only be invoiced for Tuition Billing.",
                                             "Raise Invoices")

            Return False
        End If

        ' Progress starts from zero before the raising callbacks move it.
        ProgressValue = 0
        Dim ni As Integer
        ' A single DLInvoice serves all the calculation checks and is disposed before the separate
        ' instance that raises the invoices.
        Using dlinv As New DLInvoice(CoreV4.Common.ConnectionKey)

            If chkSchoolTuitionDirect.Checked Then
                ' Categories are checked in a fixed order: school, centre, group, hire,
                ' subscriptions. The first failure shows its own message and returns False. The
                ' two tuition checks pass the selected activity plan, while the other three pass
                ' Guid.Empty in its place.
                If Not dlinv.CheckAllItemsAreCalculated("PS", Me.TortenixBillingType.BillingPeriod,
                                                        Me.TortenixBillingType.BillingPeriodType,
                                                        Guid.Empty,
                                                        Me.TortenixBillingType.ActivityPlan) Then
                    CoreV4.CoreFunctions.ShowMessage("Some School Tuition records contain errors or have not been calculated.  Please recalculate and resolve these errors before raising Invoices", "Raise Invoices")
                    Return False
                End If
                SchoolDirect = True
            Else
                SchoolDirect = False
            End If

            If chkCentreTuitionDirect.Checked Then
                If Not dlinv.CheckAllItemsAreCalculated("PC", Me.TortenixBillingType.BillingPeriod,
                                                        Me.TortenixBillingType.BillingPeriodType,
                                                        Guid.Empty,
                                                        Me.TortenixBillingType.ActivityPlan) Then
                    CoreV4.CoreFunctions.ShowMessage("Some Music Centre Tuition records contain errors or have not been calculated.  Please recalculate and resolve these errors before raising Invoices", "Raise Invoices")
                    Return False
                End If
                CentreDirect = True
            Else
                CentreDirect = False
            End If

            If chkGroupDirect.Checked Then
                If Not dlinv.CheckAllItemsAreCalculated("PG", Me.TortenixBillingType.BillingPeriod,
                                                        Me.TortenixBillingType.BillingPeriodType,
                                                        Guid.Empty, Guid.Empty) Then
                    CoreV4.CoreFunctions.ShowMessage("Some Group Membership records contain errors or have not been calculated.  Please recalculate and resolve these errors before raising Invoices", "Raise Invoices")
                    Return False
                End If
                GroupDirect = True
            Else
                GroupDirect = False
            End If

            If chkResourceHire.Checked Then
                If Not dlinv.CheckAllItemsAreCalculated("PH", Me.TortenixBillingType.BillingPeriod,
                                                       Me.TortenixBillingType.BillingPeriodType,
                                                        Guid.Empty, Guid.Empty) Then
                    CoreV4.CoreFunctions.ShowMessage("Some Resource Hire records contain errors or have not been calculated.  Please recalculate and resolve these errors before raising Invoices", "Raise Invoices")
                    Return False
                End If
                InstrumentHire = True
            Else
                InstrumentHire = False
            End If

            If chkSubscriptions.Checked Then
                If Not dlinv.CheckAllItemsAreCalculated("PU", Me.TortenixBillingType.BillingPeriod,
                                                        Me.TortenixBillingType.BillingPeriodType,
                                                        Guid.Empty, Guid.Empty) Then
                    CoreV4.CoreFunctions.ShowMessage("Some Subscriptions contain errors or have not been calculated.  Please recalculate and resolve these errors before raising Invoices", "Raise Invoices")
                    Return False
                End If
                Subscription = True
            Else
                Subscription = False
            End If

        End Using

        ' Sponsorship and events have no calculation check and simply mirror their checkboxes.
        If chkIncludeSponsorship.Checked Then
            Sponsorship = True
        Else
            Sponsorship = False
        End If

        If chkIncludeEvents.Checked Then
            IncludeEvents = True
        Else
            IncludeEvents = False
        End If

        ' The three built texts use the same formats as the preview labels set in
        ' BillingPeriodChanged, so the text chosen matches what was shown. In "dd-MMM-yyyy", the
        ' day is two digits, the month is its abbreviated name and the year is four digits.
        If rbPeriodText1.Checked = True Then
            PeriodText = String.Format("For the period {0} to {1}", Format(Me.TortenixBillingType.BillingPeriodFromDate, "dd-MMM-yyyy"), Format(Me.TortenixBillingType.BillingPeriodToDate, "dd-MMM-yyyy"))
        End If

        If rbPeriodText2.Checked = True Then
            PeriodText = String.Format("For Academic Year {0} {1} Term", Me.TortenixBillingType.PeriodYear, Me.TortenixBillingType.BillingPeriodDsc)
        End If

        If rbPeriodText3.Checked = True Then
            PeriodText = String.Format("{0} {1} Term", Me.TortenixBillingType.PeriodYear, Me.TortenixBillingType.BillingPeriodDsc)
        End If

        If rbPeriodText4.Checked = True Then
            ' The user's text is used as typed. Its default comes from BillingPeriodChanged.
            PeriodText = txtUserSpec.Text
        End If

        ' When invoice sets are off, the first row of the list stands in as the default set. An
        ' empty list throws an exception rather than showing a message, and this happens after all
        ' the calculation checks have passed.
        If pf.UseInvoiceSets Then
            Me.InvoiceSetId = Me.cbxInvoiceSet.Value
        Else
            If Me.cbxInvoiceSet.Rows.Count = 0 Then
                Throw New Exception("No 'Default Invoice Set' record is available")
            Else
                Me.InvoiceSetId = Me.cbxInvoiceSet.Rows(0).ListObject.ID
            End If
        End If

        ' The wait cursor covers only the raising call and is reset to the default cursor after it
        ' returns.
        Me.Cursor = Cursors.WaitCursor
        Using invData As New DLInvoice(CoreV4.Common.ConnectionKey)
            ' Returns the number of invoices produced. The three delegates let the data layer
            ' drive this form's progress maximum, progress value and status text while it works.
            ni = invData.RaiseParentalInvoices(UpdateContext, Me.dtpInvoiceDate.Value,
                                               TortenixBillingType.BillingType,
                                               TortenixBillingType.BillingPeriod,
                                               TortenixBillingType.BillingPeriodType,
                                               TortenixBillingType.ActivityPlan,
                                               SchoolDirect, CentreDirect, GroupDirect,
                                               InstrumentHire, Sponsorship, Subscription, IncludeEvents,
                                               Me.txtInvoiceTitle.Text, PeriodText,
                                               InvoiceSetId,
                                               New dsetProgressMaximum(AddressOf setProgressMaximum), New dsetProgressValue(AddressOf setProgressValue), New dSetStatusText(AddressOf setStatusText))
        End Using
        Me.Cursor = Cursors.Default

        StatusText = "Process Complete"

        ' A count of zero means nothing matched the selection. The run still counts as successful.
        If ni = 0 Then
            CoreV4.CoreFunctions.ShowMessage("There are no items to invoice", "Raise Invoices")
        Else
            CoreV4.CoreFunctions.ShowMessage("Raising of Invoices is complete - " & ni & " invoices produced", "Raise Invoices")
        End If

        Return True

    End Function

    ''' <summary>
    ''' Appends one "label value" line per option to the caller's list, with the checkbox states
    ''' shown as Y or N. Subscriptions and events are not among the lines added.
    ''' </summary>
    Public Overrides Sub GetProcessOptions(ByRef Options As System.Collections.Generic.List(Of String))

        With Options

            .Add(String.Format("BillingType : {0}", Me.TortenixBillingType.BillingTypeDsc))
            .Add(String.Format("BillingPeriodYear : {0}", Me.TortenixBillingType.PeriodYear))
            .Add(String.Format("BillingPeriod : {0}", Me.TortenixBillingType.BillingPeriodDsc))
            .Add(String.Format("Include School Tuition Charges? {0}", IIf(chkSchoolTuitionDirect.Checked = True, "Y", "N")))
            .Add(String.Format("Include Music Centre Tuition Charges? {0}", IIf(chkCentreTuitionDirect.Checked = True, "Y", "N")))
            .Add(String.Format("Include Group Membership Charges? {0}", IIf(chkGroupDirect.Checked = True, "Y", "N")))
            .Add(String.Format("Include Instrument Hire Charges? {0}", IIf(chkResourceHire.Checked = True, "Y", "N")))
            .Add(String.Format("Include Sponsorship? {0}", IIf(chkIncludeSponsorship.Checked = True, "Y", "N")))
            .Add(String.Format("Invoice Date: {0}", Format(Me.dtpInvoiceDate.Value, "dd-MMM-yyyy")))
            .Add(String.Format("Invoice Title: {0}", Me.txtInvoiceTitle.Text))

        End With

    End Sub

    ''' <summary>
    ''' Shows the free-text box only while the fourth period-text option is selected.
    ''' </summary>
    Private Sub rbPeriodText4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPeriodText4.CheckedChanged

        If rbPeriodText4.Checked = True Then
            txtUserSpec.Visible = True
        Else
            txtUserSpec.Visible = False
        End If

    End Sub


    Private Sub frmRaiseParentalInvoices_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        InitialiseFunction()

    End Sub

    ''' <summary>
    ''' Rebuilds the period-text previews from the selector each time the billing period changes.
    ''' This also overwrites any free text the user had typed with a default built from the period's
    ''' start date.
    ''' </summary>
    Private Sub TortenixBillingType_BillingPeriodChanged(ByVal BillingPeriod As System.Guid) Handles TortenixBillingType.BillingPeriodChanged

        Me.lblOP1.Text = String.Format("For the period {0} to {1}", Format(Me.TortenixBillingType.BillingPeriodFromDate, "dd-MMM-yyyy"), Format(Me.TortenixBillingType.BillingPeriodToDate, "dd-MMM-yyyy"))
        Me.lblOP2.Text = String.Format("For Academic Year {0} {1} Term", Me.TortenixBillingType.PeriodYear, Me.TortenixBillingType.BillingPeriodDsc)
        Me.lbOP3.Text = String.Format("{0} {1} Term", Me.TortenixBillingType.PeriodYear, Me.TortenixBillingType.BillingPeriodDsc)
        Me.txtUserSpec.Text = String.Format("For the term starting {0}", Format(Me.TortenixBillingType.BillingPeriodFromDate, "dd-MMM-yyyy"))

    End Sub

End Class
