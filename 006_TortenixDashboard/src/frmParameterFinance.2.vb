#Region " Imports "

Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.Dashboard.ParentChild
Imports Tortenix.Manager.DataObject
Imports Tortenix.Manager.DataProxy
Imports Tortenix.IDataAccess
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Infragistics.Win.AppStyling.Styles.StyledControlDefaults
Imports Tortenix.UserDefinedFields.Controls
Imports Tortenix.Insight

#End Region


Partial Public Class frmParameterFinance
    Inherits frmSingleBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the amount of outstanding debt above which you want to progress school chase letters", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the amount of outstanding debt above which you want to issue school chase letters", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of days before sending out the school chase letter 4", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of school chase letters", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of school chase letters that can be sent", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of days before sending out the school chase letter 3", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of days before sending out the school chase letter 2", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of days before sending out the school chase letter 1", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the default invoice title ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include resource Serial No on school billling reports", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include resource RefID on school billing reports", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include non-delivered zero charged items", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include the teacher name on the invoice", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab20 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab21 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the centre enrolment fee amount", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant VAT code to use from the menu", Infragistics.Win.ToolTipImage.Default, "Location", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to charge VAT to adults", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to charge VAT to schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant direct debit billing type from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant direct debit ledger code from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant direct debit department from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab22 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab23 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab24 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab25 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab26 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab27 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab28 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab29 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab30 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        UltraToolTipInfo2.ToolTipText = "Enter the amount of outstanding debt above which you want to progress school chase letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchoolChaseValue, UltraToolTipInfo2)
        Me.txtSchoolIssueValue.Location = New System.Drawing.Point(253, 182)
        Me.txtSchoolIssueValue.MaskInput = "{currency:3.2}"
        Me.txtSchoolIssueValue.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.txtSchoolIssueValue.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSchoolIssueValue.Name = "txtSchoolIssueValue"
        Me.txtSchoolIssueValue.Size = New System.Drawing.Size(54, 21)
        Me.txtSchoolIssueValue.TabIndex = 28
        UltraToolTipInfo3.ToolTipText = "Enter the amount of outstanding debt above which you want to issue school chase letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchoolIssueValue, UltraToolTipInfo3)
        Me.lblSchoolIssueLetters.Location = New System.Drawing.Point(17, 182)
        Me.lblSchoolIssueLetters.Name = "lblSchoolIssueLetters"
        Me.lblSchoolIssueLetters.Size = New System.Drawing.Size(229, 34)
        Me.lblSchoolIssueLetters.TabIndex = 26
        Me.lblSchoolIssueLetters.Text = "Enter the amount of outstanding debt above which you want to issue letters."
        Me.lblSchoolIssueChaseLetters.Location = New System.Drawing.Point(17, 222)
        Me.lblSchoolIssueChaseLetters.Name = "lblSchoolIssueChaseLetters"
        Me.lblSchoolIssueChaseLetters.Size = New System.Drawing.Size(229, 44)
        Me.lblSchoolIssueChaseLetters.TabIndex = 27
        Me.lblSchoolIssueChaseLetters.Text = "Enter the amount of outstanding debt above which you want to progress chase lette" &
    "rs."
        Me.nudSchoolDaysBeforeLetter4.Location = New System.Drawing.Point(251, 147)
        Me.nudSchoolDaysBeforeLetter4.Name = "nudSchoolDaysBeforeLetter4"
        Me.nudSchoolDaysBeforeLetter4.Size = New System.Drawing.Size(56, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudSchoolDaysBeforeLetter4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudSchoolDaysBeforeLetter4.TabIndex = 24
        Me.nudSchoolDaysBeforeLetter4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo4.ToolTipText = "Select the number of days before sending out the school chase letter 4"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudSchoolDaysBeforeLetter4, UltraToolTipInfo4)
        Me.nudSchoolDaysBeforeLetter4.Visible = False
        Me.lblSchoolLetter1.Location = New System.Drawing.Point(75, 51)
        Me.lblSchoolLetter1.Name = "lblSchoolLetter1"
        Me.lblSchoolLetter1.Size = New System.Drawing.Size(176, 24)
        Me.lblSchoolLetter1.TabIndex = 20
        Me.lblSchoolLetter1.Text = "Days before sending out letter 1:"
        Me.lblSchoolLetter1.Visible = False
        Me.lblSchoolLetter2.Location = New System.Drawing.Point(75, 83)
        Me.lblSchoolLetter2.Name = "lblSchoolLetter2"
        Me.lblSchoolLetter2.Size = New System.Drawing.Size(176, 24)
        Me.lblSchoolLetter2.TabIndex = 21
        Me.lblSchoolLetter2.Text = "Days before sending out letter 2:"
        Me.lblSchoolLetter2.Visible = False
        Me.lblSchoolNoOfLetters.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSchoolNoOfLetters.Location = New System.Drawing.Point(155, 19)
        Me.lblSchoolNoOfLetters.Name = "lblSchoolNoOfLetters"
        Me.lblSchoolNoOfLetters.Size = New System.Drawing.Size(96, 24)
        Me.lblSchoolNoOfLetters.TabIndex = 19
        Me.lblSchoolNoOfLetters.Text = "No of letters:"
        UltraToolTipInfo5.ToolTipText = "Select the number of school chase letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSchoolNoOfLetters, UltraToolTipInfo5)
        Me.nudSchoolNoOfLetters.Location = New System.Drawing.Point(251, 19)
        Me.nudSchoolNoOfLetters.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nudSchoolNoOfLetters.Name = "nudSchoolNoOfLetters"
        Me.nudSchoolNoOfLetters.Size = New System.Drawing.Size(56, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudSchoolNoOfLetters, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudSchoolNoOfLetters.TabIndex = 16
        Me.nudSchoolNoOfLetters.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo6.ToolTipText = "Select the number of school chase letters that can be sent"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudSchoolNoOfLetters, UltraToolTipInfo6)
        Me.lblSchoolLetter4.Location = New System.Drawing.Point(75, 147)
        Me.lblSchoolLetter4.Name = "lblSchoolLetter4"
        Me.lblSchoolLetter4.Size = New System.Drawing.Size(176, 24)
        Me.lblSchoolLetter4.TabIndex = 25
        Me.lblSchoolLetter4.Text = "Days before sending out letter 4:"
        Me.lblSchoolLetter4.Visible = False
        Me.nudSchoolDaysBeforeLetter3.Location = New System.Drawing.Point(251, 115)
        Me.nudSchoolDaysBeforeLetter3.Name = "nudSchoolDaysBeforeLetter3"
        Me.nudSchoolDaysBeforeLetter3.Size = New System.Drawing.Size(56, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudSchoolDaysBeforeLetter3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudSchoolDaysBeforeLetter3.TabIndex = 22
        Me.nudSchoolDaysBeforeLetter3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo7.ToolTipText = "Select the number of days before sending out the school chase letter 3"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudSchoolDaysBeforeLetter3, UltraToolTipInfo7)
        Me.nudSchoolDaysBeforeLetter3.Visible = False
        Me.lblSchoolLetter3.Location = New System.Drawing.Point(75, 115)
        Me.lblSchoolLetter3.Name = "lblSchoolLetter3"
        Me.lblSchoolLetter3.Size = New System.Drawing.Size(176, 24)
        Me.lblSchoolLetter3.TabIndex = 23
        Me.lblSchoolLetter3.Text = "Days before sending out letter 3:"
        Me.lblSchoolLetter3.Visible = False
        Me.nudSchoolDaysBeforeLetter2.Location = New System.Drawing.Point(251, 83)
        Me.nudSchoolDaysBeforeLetter2.Name = "nudSchoolDaysBeforeLetter2"
        Me.nudSchoolDaysBeforeLetter2.Size = New System.Drawing.Size(56, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudSchoolDaysBeforeLetter2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudSchoolDaysBeforeLetter2.TabIndex = 17
        Me.nudSchoolDaysBeforeLetter2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo8.ToolTipText = "Select the number of days before sending out the school chase letter 2"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudSchoolDaysBeforeLetter2, UltraToolTipInfo8)
        Me.nudSchoolDaysBeforeLetter2.Visible = False
        Me.nudSchoolDaysBeforeLetter1.Location = New System.Drawing.Point(251, 51)
        Me.nudSchoolDaysBeforeLetter1.Name = "nudSchoolDaysBeforeLetter1"
        Me.nudSchoolDaysBeforeLetter1.Size = New System.Drawing.Size(56, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudSchoolDaysBeforeLetter1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudSchoolDaysBeforeLetter1.TabIndex = 18
        Me.nudSchoolDaysBeforeLetter1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo9.ToolTipText = "Select the number of days before sending out the school chase letter 1"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudSchoolDaysBeforeLetter1, UltraToolTipInfo9)
        Me.nudSchoolDaysBeforeLetter1.Visible = False
        Me.txtSchoolInvoiceTitle.Location = New System.Drawing.Point(54, 122)
        Me.txtSchoolInvoiceTitle.Name = "txtSchoolInvoiceTitle"
        Me.txtSchoolInvoiceTitle.Size = New System.Drawing.Size(324, 21)
        Me.txtSchoolInvoiceTitle.TabIndex = 22
        UltraToolTipInfo10.ToolTipText = "Enter the default invoice title "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchoolInvoiceTitle, UltraToolTipInfo10)
        Me.chkIncSerialNoOnSchoolBilling.BackColor = System.Drawing.Color.Transparent
        Me.chkIncSerialNoOnSchoolBilling.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncSerialNoOnSchoolBilling.Checked = True
        Me.chkIncSerialNoOnSchoolBilling.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncSerialNoOnSchoolBilling.Location = New System.Drawing.Point(54, 184)
        Me.chkIncSerialNoOnSchoolBilling.Name = "chkIncSerialNoOnSchoolBilling"
        Me.chkIncSerialNoOnSchoolBilling.Size = New System.Drawing.Size(358, 20)
        Me.chkIncSerialNoOnSchoolBilling.TabIndex = 25
        Me.chkIncSerialNoOnSchoolBilling.Text = "Include Resource Serial No on School Billing Reports"
        UltraToolTipInfo11.ToolTipText = "Tick to include resource Serial No on school billling reports"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncSerialNoOnSchoolBilling, UltraToolTipInfo11)
        Me.chkIncRefIdOnSchoolBilling.BackColor = System.Drawing.Color.Transparent
        Me.chkIncRefIdOnSchoolBilling.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncRefIdOnSchoolBilling.Checked = True
        Me.chkIncRefIdOnSchoolBilling.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncRefIdOnSchoolBilling.Location = New System.Drawing.Point(54, 167)
        Me.chkIncRefIdOnSchoolBilling.Name = "chkIncRefIdOnSchoolBilling"
        Me.chkIncRefIdOnSchoolBilling.Size = New System.Drawing.Size(295, 17)
        Me.chkIncRefIdOnSchoolBilling.TabIndex = 24
        Me.chkIncRefIdOnSchoolBilling.Text = "Include Resource RefId on School Billing Reports"
        UltraToolTipInfo12.ToolTipText = "Tick to include resource RefID on school billing reports"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncRefIdOnSchoolBilling, UltraToolTipInfo12)
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Location = New System.Drawing.Point(54, 104)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(110, 24)
        Me.UltraLabel3.TabIndex = 23
        Me.UltraLabel3.Text = "Default Invoice Title:"
        Me.chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.BackColor = System.Drawing.Color.Transparent
        Me.chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.Checked = True
        Me.chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.Location = New System.Drawing.Point(54, 64)
        Me.chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.Name = "chkincNonDeliveredZeroChargeItemsOnSchoolInvoices"
        Me.chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.Size = New System.Drawing.Size(240, 14)
        Me.chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.TabIndex = 20
        Me.chkincNonDeliveredZeroChargeItemsOnSchoolInvoices.Text = "Include Non Delivered Zero Charge Items"
        UltraToolTipInfo13.ToolTipText = "Tick to include non-delivered zero charged items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkincNonDeliveredZeroChargeItemsOnSchoolInvoices, UltraToolTipInfo13)
        Me.chkincTeacherNameOnSchoolInvoices.BackColor = System.Drawing.Color.Transparent
        Me.chkincTeacherNameOnSchoolInvoices.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkincTeacherNameOnSchoolInvoices.Checked = True
        Me.chkincTeacherNameOnSchoolInvoices.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkincTeacherNameOnSchoolInvoices.Location = New System.Drawing.Point(54, 44)
        Me.chkincTeacherNameOnSchoolInvoices.Name = "chkincTeacherNameOnSchoolInvoices"
        Me.chkincTeacherNameOnSchoolInvoices.Size = New System.Drawing.Size(260, 14)
        Me.chkincTeacherNameOnSchoolInvoices.TabIndex = 21
        Me.chkincTeacherNameOnSchoolInvoices.Text = "Include Teacher Name on Invoice"
        UltraToolTipInfo14.ToolTipText = "Tick to include the teacher name on the invoice"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkincTeacherNameOnSchoolInvoices, UltraToolTipInfo14)
        Me.tpDirectBilling.Controls.Add(Me.tcDirectBilling)
        Me.tpDirectBilling.Location = New System.Drawing.Point(-5455, -5417)
        Me.tpDirectBilling.Name = "tpDirectBilling"
        Me.tpDirectBilling.Size = New System.Drawing.Size(904, 451)
        Me.tcDirectBilling.Controls.Add(Me.chkSupport)
        Me.tcDirectBilling.Controls.Add(Me.tpCentres)
        Me.tcDirectBilling.Controls.Add(Me.tpSiblings)
        Me.tcDirectBilling.Controls.Add(Me.tpGroups)
        Me.tcDirectBilling.Controls.Add(Me.tpSchools)
        Me.tcDirectBilling.Controls.Add(Me.tpInstruments)
        Me.tcDirectBilling.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tcDirectBilling.Controls.Add(Me.UltraTabPageControl3)
        Me.tcDirectBilling.Controls.Add(Me.UltraTabPageControl7)
        Me.tcDirectBilling.Controls.Add(Me.UltraTabPageControl8)
        Me.tcDirectBilling.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcDirectBilling.Location = New System.Drawing.Point(0, 0)
        Me.tcDirectBilling.Name = "tcDirectBilling"
        Me.tcDirectBilling.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tcDirectBilling.Size = New System.Drawing.Size(904, 451)
        Me.tcDirectBilling.TabIndex = 0
        UltraTab13.TabPage = Me.chkSupport
        UltraTab13.Text = "General"
        UltraTab14.TabPage = Me.tpSchools
        UltraTab14.Text = "Schools"
        UltraTab15.TabPage = Me.tpCentres
        UltraTab15.Text = "Centres"
        UltraTab16.TabPage = Me.tpGroups
        UltraTab16.Text = "Groups"
        UltraTab17.Key = "Subscriptions"
        UltraTab17.TabPage = Me.UltraTabPageControl7
        UltraTab17.Text = "Subscriptions"
        UltraTab18.TabPage = Me.tpSiblings
        UltraTab18.Text = "Siblings"
        UltraTab19.TabPage = Me.tpInstruments
        UltraTab19.Text = "Resources"
        UltraTab20.TabPage = Me.UltraTabPageControl3
        UltraTab20.Text = "Chase Letters"
        UltraTab21.TabPage = Me.UltraTabPageControl8
        UltraTab21.Text = "Invoices"
        Me.tcDirectBilling.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab13, UltraTab14, UltraTab15, UltraTab16, UltraTab17, UltraTab18, UltraTab19, UltraTab20, UltraTab21})
        UltraToolTipInfo15.ToolTipText = "Enter the centre enrolment fee amount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.tcDirectBilling, UltraToolTipInfo15)
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(900, 425)
        Me.tpVAT.Controls.Add(Me.chkApplyVatToPayers)
        Me.tpVAT.Controls.Add(Me.cbxVATCode)
        Me.tpVAT.Controls.Add(Me.lblVATCode)
        Me.tpVAT.Controls.Add(Me.chkApplyVatToAdults)
        Me.tpVAT.Controls.Add(Me.ckbChargeVAT)
        Me.tpVAT.Location = New System.Drawing.Point(-5455, -5417)
        Me.tpVAT.Name = "tpVAT"
        Me.tpVAT.Size = New System.Drawing.Size(904, 451)
        Me.chkApplyVatToPayers.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkApplyVatToPayers.Location = New System.Drawing.Point(50, 82)
        Me.chkApplyVatToPayers.Name = "chkApplyVatToPayers"
        Me.chkApplyVatToPayers.Size = New System.Drawing.Size(142, 25)
        Me.chkApplyVatToPayers.TabIndex = 57
        Me.chkApplyVatToPayers.Text = "Charge VAT to Payers:"
        Me.cbxVATCode.Location = New System.Drawing.Point(170, 120)
        Me.cbxVATCode.Name = "cbxVATCode"
        Me.cbxVATCode.Size = New System.Drawing.Size(169, 22)
        Me.cbxVATCode.TabIndex = 56
        UltraToolTipInfo16.ToolTipText = "Select the relevant VAT code to use from the menu"
        UltraToolTipInfo16.ToolTipTitle = "Location"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxVATCode, UltraToolTipInfo16)
        Me.lblVATCode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblVATCode.Location = New System.Drawing.Point(110, 123)
        Me.lblVATCode.Name = "lblVATCode"
        Me.lblVATCode.Size = New System.Drawing.Size(59, 24)
        Me.lblVATCode.TabIndex = 12
        Me.lblVATCode.Text = "VAT Code:"
        Me.chkApplyVatToAdults.BackColor = System.Drawing.Color.Transparent
        Me.chkApplyVatToAdults.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkApplyVatToAdults.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkApplyVatToAdults.Location = New System.Drawing.Point(50, 51)
        Me.chkApplyVatToAdults.Name = "chkApplyVatToAdults"
        Me.chkApplyVatToAdults.Size = New System.Drawing.Size(142, 25)
        Me.chkApplyVatToAdults.TabIndex = 10
        Me.chkApplyVatToAdults.Text = "Charge VAT to Adults:"
        UltraToolTipInfo17.ToolTipText = "Tick to charge VAT to adults"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkApplyVatToAdults, UltraToolTipInfo17)
        Me.ckbChargeVAT.BackColor = System.Drawing.Color.Transparent
        Me.ckbChargeVAT.BackColorInternal = System.Drawing.Color.Transparent
        Me.ckbChargeVAT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ckbChargeVAT.Location = New System.Drawing.Point(50, 21)
        Me.ckbChargeVAT.Name = "ckbChargeVAT"
        Me.ckbChargeVAT.Size = New System.Drawing.Size(142, 24)
        Me.ckbChargeVAT.TabIndex = 9
        Me.ckbChargeVAT.Text = "Charge VAT to Schools:"
        UltraToolTipInfo18.ToolTipText = "Tick to charge VAT to schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ckbChargeVAT, UltraToolTipInfo18)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxDDBillingType)
        Me.UltraTabPageControl1.Controls.Add(Me.lblDDBillingType)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxDDLedgerCode)
        Me.UltraTabPageControl1.Controls.Add(Me.lblDDLedgerCode)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxDDDepartment)
        Me.UltraTabPageControl1.Controls.Add(Me.lblDDDepartment)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-5455, -5417)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(904, 451)
        Me.cbxDDBillingType.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxDDBillingType.LimitToList = True
        Me.cbxDDBillingType.Location = New System.Drawing.Point(192, 38)
        Me.cbxDDBillingType.MaxDropDownItems = 10
        Me.cbxDDBillingType.Name = "cbxDDBillingType"
        Me.cbxDDBillingType.Size = New System.Drawing.Size(205, 22)
        Me.cbxDDBillingType.TabIndex = 139
        UltraToolTipInfo19.ToolTipText = "Select the relevant direct debit billing type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDDBillingType, UltraToolTipInfo19)
        Appearance11.TextHAlignAsString = "Right"
        Me.lblDDBillingType.Appearance = Appearance11
        Me.lblDDBillingType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDDBillingType.Location = New System.Drawing.Point(51, 42)
        Me.lblDDBillingType.Name = "lblDDBillingType"
        Me.lblDDBillingType.Size = New System.Drawing.Size(135, 18)
        Me.lblDDBillingType.TabIndex = 138
        Me.lblDDBillingType.Text = "Direct Debit Billing Type:"
        Me.cbxDDLedgerCode.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxDDLedgerCode.LimitToList = True
        Me.cbxDDLedgerCode.Location = New System.Drawing.Point(192, 78)
        Me.cbxDDLedgerCode.MaxDropDownItems = 10
        Me.cbxDDLedgerCode.Name = "cbxDDLedgerCode"
        Me.cbxDDLedgerCode.Size = New System.Drawing.Size(205, 22)
        Me.cbxDDLedgerCode.TabIndex = 137
        UltraToolTipInfo20.ToolTipText = "Select the relevant direct debit ledger code from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDDLedgerCode, UltraToolTipInfo20)
        Appearance12.TextHAlignAsString = "Right"
        Me.lblDDLedgerCode.Appearance = Appearance12
        Me.lblDDLedgerCode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDDLedgerCode.Location = New System.Drawing.Point(51, 82)
        Me.lblDDLedgerCode.Name = "lblDDLedgerCode"
        Me.lblDDLedgerCode.Size = New System.Drawing.Size(135, 18)
        Me.lblDDLedgerCode.TabIndex = 136
        Me.lblDDLedgerCode.Text = "Direct Debit Ledger Code:"
        Me.cbxDDDepartment.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxDDDepartment.LimitToList = True
        Me.cbxDDDepartment.Location = New System.Drawing.Point(192, 123)
        Me.cbxDDDepartment.MaxDropDownItems = 10
        Me.cbxDDDepartment.Name = "cbxDDDepartment"
        Me.cbxDDDepartment.Size = New System.Drawing.Size(205, 22)
        Me.cbxDDDepartment.TabIndex = 135
        UltraToolTipInfo21.ToolTipText = "Select the relevant direct debit department from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDDDepartment, UltraToolTipInfo21)
        Appearance13.TextHAlignAsString = "Right"
        Me.lblDDDepartment.Appearance = Appearance13
        Me.lblDDDepartment.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDDDepartment.Location = New System.Drawing.Point(51, 127)
        Me.lblDDDepartment.Name = "lblDDDepartment"
        Me.lblDDDepartment.Size = New System.Drawing.Size(135, 18)
        Me.lblDDDepartment.TabIndex = 134
        Me.lblDDDepartment.Text = "Direct Debit Department:"
        Me.tbSchedules.Controls.Add(Me.rdoActivityRateDurationPupil)
        Me.tbSchedules.Controls.Add(Me.rdoActivityRateDurationLesson)
        Me.tbSchedules.Location = New System.Drawing.Point(1, 23)
        Me.tbSchedules.Name = "tbSchedules"
        Me.tbSchedules.Size = New System.Drawing.Size(676, 286)
        Me.rdoActivityRateDurationPupil.Location = New System.Drawing.Point(33, 42)
        Me.rdoActivityRateDurationPupil.Name = "rdoActivityRateDurationPupil"
        Me.rdoActivityRateDurationPupil.Size = New System.Drawing.Size(303, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoActivityRateDurationPupil, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoActivityRateDurationPupil.TabIndex = 1
        Me.rdoActivityRateDurationPupil.Text = "Duration on group Activity Rates is for each pupil"
        Me.rdoActivityRateDurationLesson.Checked = True
        Me.rdoActivityRateDurationLesson.Location = New System.Drawing.Point(33, 21)
        Me.rdoActivityRateDurationLesson.Name = "rdoActivityRateDurationLesson"
        Me.rdoActivityRateDurationLesson.Size = New System.Drawing.Size(311, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoActivityRateDurationLesson, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoActivityRateDurationLesson.TabIndex = 0
        Me.rdoActivityRateDurationLesson.TabStop = True
        Me.rdoActivityRateDurationLesson.Text = "Duration on group Activity Rates is for lesson"
        Me.tbNaming.Location = New System.Drawing.Point(-10000, -10000)
        Me.tbNaming.Name = "tbNaming"
        Me.tbNaming.Size = New System.Drawing.Size(676, 286)
        Me.tbFormLayout.Location = New System.Drawing.Point(-10000, -10000)
        Me.tbFormLayout.Name = "tbFormLayout"
        Me.tbFormLayout.Size = New System.Drawing.Size(676, 286)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(676, 286)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(897, 453)
        Me.tpChaseLetters.Location = New System.Drawing.Point(-10000, -10000)
        Me.tpChaseLetters.Name = "tpChaseLetters"
        Me.tpChaseLetters.Size = New System.Drawing.Size(598, 251)
        Me.tcBilling.Controls.Add(Me.tpNonDirectBilling)
        Me.tcBilling.Controls.Add(Me.tpDirectBilling)
        Me.tcBilling.Controls.Add(Me.tpVAT)
        Me.tcBilling.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tcBilling.Controls.Add(Me.UltraTabPageControl1)
        Me.tcBilling.Controls.Add(Me.UltraTabPageControl4)
        Me.tcBilling.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcBilling.Location = New System.Drawing.Point(0, 0)
        Me.tcBilling.Name = "tcBilling"
        Me.tcBilling.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tcBilling.Size = New System.Drawing.Size(908, 477)
        Me.tcBilling.TabIndex = 1
        UltraTab22.Key = "General"
        UltraTab22.TabPage = Me.UltraTabPageControl4
        UltraTab22.Text = "General"
        UltraTab23.TabPage = Me.tpNonDirectBilling
        UltraTab23.Text = "School Billing"
        UltraTab24.TabPage = Me.tpDirectBilling
        UltraTab24.Text = "Pupil Payer Billing"
        UltraTab25.TabPage = Me.tpVAT
        UltraTab25.Text = "VAT Details"
        UltraTab26.TabPage = Me.UltraTabPageControl1
        UltraTab26.Text = "Direct Debits"
        Me.tcBilling.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab22, UltraTab23, UltraTab24, UltraTab25, UltraTab26})
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(904, 451)
        Me.tpBankDetails.Location = New System.Drawing.Point(-10000, -10000)
        Me.tpBankDetails.Name = "tpBankDetails"
        Me.tpBankDetails.Size = New System.Drawing.Size(471, 323)
        Me.tpInstrumentHire.Location = New System.Drawing.Point(-10000, -10000)
        Me.tpInstrumentHire.Name = "tpInstrumentHire"
        Me.tpInstrumentHire.Size = New System.Drawing.Size(734, 310)
        Me.TabCustomer.Controls.Add(Me.tbSchedules)
        Me.TabCustomer.Controls.Add(Me.tbNaming)
        Me.TabCustomer.Controls.Add(Me.tbFormLayout)
        Me.TabCustomer.Controls.Add(Me.UltraTabPageControl5)
        Me.TabCustomer.Location = New System.Drawing.Point(0, 0)
        Me.TabCustomer.Name = "TabCustomer"
        Me.TabCustomer.SharedControlsPage = Nothing
        Me.TabCustomer.Size = New System.Drawing.Size(680, 312)
        Me.TabCustomer.TabIndex = 17
        UltraTab27.TabPage = Me.tbSchedules
        UltraTab28.TabPage = Me.tbNaming
        UltraTab29.TabPage = Me.tbFormLayout
        UltraTab30.TabPage = Me.UltraTabPageControl5
        Me.TabCustomer.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab27, UltraTab28, UltraTab29, UltraTab30})
        Me.chkIDSchoolsByDFESNumber.Location = New System.Drawing.Point(0, 0)
        Me.chkIDSchoolsByDFESNumber.Name = "chkIDSchoolsByDFESNumber"
        Me.chkIDSchoolsByDFESNumber.Size = New System.Drawing.Size(120, 20)
        Me.chkIDSchoolsByDFESNumber.TabIndex = 0
        Me.Label2.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(27, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 24)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Groups:"
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 23)
        Me.Label4.TabIndex = 0
        Me.txtSharedLocation.Location = New System.Drawing.Point(0, 0)
        Me.txtSharedLocation.Name = "txtSharedLocation"
        Me.txtSharedLocation.Size = New System.Drawing.Size(100, 21)
        Me.txtSharedLocation.TabIndex = 0
        Me.lblSharedLocation.Location = New System.Drawing.Point(0, 0)
        Me.lblSharedLocation.Name = "lblSharedLocation"
        Me.lblSharedLocation.Size = New System.Drawing.Size(100, 23)
        Me.lblSharedLocation.TabIndex = 0
        Me.Label29.Location = New System.Drawing.Point(0, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(100, 23)
        Me.Label29.TabIndex = 0
        Me.chkPayClaimsRequireAuthorization.Location = New System.Drawing.Point(0, 0)
        Me.chkPayClaimsRequireAuthorization.Name = "chkPayClaimsRequireAuthorization"
        Me.chkPayClaimsRequireAuthorization.Size = New System.Drawing.Size(120, 20)
        Me.chkPayClaimsRequireAuthorization.TabIndex = 0
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(607, 286)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(908, 666)
        Me.Margin = New System.Windows.Forms.Padding(11, 11, 11, 11)
        Me.Name = "frmParameterFinance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Finance Parameters"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.chkSupport.ResumeLayout(False)
        Me.chkSupport.PerformLayout()
        CType(Me.chkOverallHighestCharge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDebtorAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLatePaymentPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.curLatePaymentCharge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManualDebtorAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreateInvoiceWithApplication, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbEnrolmentRemission, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbEnrolmentRemission.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.curGeneralEnrolmentFee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGeneralEnrolmentText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCalculateRemissionBeforeSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEarlyFinishPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEarlyFinishDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTermPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLateStartDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckbPrintApplicationInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSchools.ResumeLayout(False)
        CType(Me.gbSchoolFunding, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSchoolFunding.ResumeLayout(False)
        CType(Me.optSchoolFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbSchoolEnrolmentRemission, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

End Class
