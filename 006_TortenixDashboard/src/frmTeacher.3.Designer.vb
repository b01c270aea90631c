Partial Public Class frmTeacher
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Mobile Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Home Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the teacher's gender.", Infragistics.Win.ToolTipImage.[Default], "Gender", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the teacher's gender.", Infragistics.Win.ToolTipImage.[Default], "Gender", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Bank Account Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Bank Account Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Bank Account Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Bank Account Sort Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Bank Account Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "DBS Check Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Date Started", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "DBS Check Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Employment Status", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Expenses", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Add new FTE", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Contract", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand11 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblTeacherFTE", -1)
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FTEDate", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FTE")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherFTE")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Add new FTE", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Date of Birth", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Disclosure and Barring Service Check Completed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Disclosure and Barring Service Check Submitted", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Qualified Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Disclosure and Barring Service Check Completed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the teacher's pay reference number", Infragistics.Win.ToolTipImage.[Default], "Pay Reference", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Date Started", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Minimum Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Date Finished", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Travel Base", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Maximum Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the teacher's DCSF number.", Infragistics.Win.ToolTipImage.[Default], "Department for Children, Schools and Families Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "National Insurance Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "National Insurance Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Minimum Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the teacher's DCSF number.", Infragistics.Win.ToolTipImage.[Default], "Department for Children, Schools and Families Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Maximum Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Travel Base", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Disclosure and Barring Service Check Submitted", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Teacher Pay Codes.", Infragistics.Win.ToolTipImage.[Default], "Pay Codes", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Expenses", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Expenses", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Sick Pay", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblGeographicalArea.Size = New System.Drawing.Size(68, 23)
        Me.lblGeographicalArea.TabIndex = 0
        Me.lblGeographicalArea.Text = "Area:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Select the area in which <br/>this teacher works <br/>(for reporting)."
        UltraToolTipInfo1.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGeographicalArea, UltraToolTipInfo1)
        Appearance86.BackColor = System.Drawing.Color.Transparent
        Appearance86.TextHAlignAsString = "Right"
        Me.lblEMailAddress.Appearance = Appearance86
        Me.lblEMailAddress.Location = New System.Drawing.Point(0, 273)
        Me.lblEMailAddress.Name = "lblEMailAddress"
        Me.lblEMailAddress.Size = New System.Drawing.Size(100, 23)
        Me.lblEMailAddress.TabIndex = 0
        Me.lblEMailAddress.Text = "Email Address:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Enter this teacher's <br/>email address."
        UltraToolTipInfo2.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblEMailAddress, UltraToolTipInfo2)
        Appearance158.TextHAlignAsString = "Right"
        Me.lblMobileTelNo.Appearance = Appearance158
        Me.lblMobileTelNo.Location = New System.Drawing.Point(0, 246)
        Me.lblMobileTelNo.Name = "lblMobileTelNo"
        Me.lblMobileTelNo.Size = New System.Drawing.Size(100, 23)
        Me.lblMobileTelNo.TabIndex = 0
        Me.lblMobileTelNo.Text = "Mobile Tel No:"
        UltraToolTipInfo3.ToolTipTextFormatted = "Enter this teacher's mobile <br/>phone number to send <br/>text messages to them."
        UltraToolTipInfo3.ToolTipTitle = "Mobile Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblMobileTelNo, UltraToolTipInfo3)
        Appearance173.TextHAlignAsString = "Right"
        Me.lblHomeTelNo.Appearance = Appearance173
        Me.lblHomeTelNo.Location = New System.Drawing.Point(19, 192)
        Me.lblHomeTelNo.Name = "lblHomeTelNo"
        Me.lblHomeTelNo.Size = New System.Drawing.Size(81, 23)
        Me.lblHomeTelNo.TabIndex = 0
        Me.lblHomeTelNo.Text = "Home Tel No:"
        UltraToolTipInfo4.ToolTipTextFormatted = "Enter this teacher's <br/>home telephone number."
        UltraToolTipInfo4.ToolTipTitle = "Home Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblHomeTelNo, UltraToolTipInfo4)
        Me.rdoFemale.Location = New System.Drawing.Point(172, 4)
        Me.rdoFemale.Name = "rdoFemale"
        Me.rdoFemale.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoFemale, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoFemale.TabIndex = 15
        Me.rdoFemale.TabStop = True
        Me.rdoFemale.Text = "Female"
        UltraToolTipInfo5.ToolTipText = "Select the teacher's gender."
        UltraToolTipInfo5.ToolTipTitle = "Gender"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoFemale, UltraToolTipInfo5)
        Me.rdoMale.Checked = True
        Me.rdoMale.Location = New System.Drawing.Point(107, 4)
        Me.rdoMale.Name = "rdoMale"
        Me.rdoMale.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMale, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMale.TabIndex = 10
        Me.rdoMale.TabStop = True
        Me.rdoMale.Text = "Male"
        UltraToolTipInfo6.ToolTipText = "Select the teacher's gender."
        UltraToolTipInfo6.ToolTipTitle = "Gender"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMale, UltraToolTipInfo6)
        Me.tabSchedule.Controls.Add(Me.TortenixSchedule1)
        Me.tabSchedule.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSchedule.Name = "tabSchedule"
        Me.tabSchedule.Size = New System.Drawing.Size(947, 429)
        Me.tabSchedule.Tag = "ACTIVITIES"
        Me.TortenixSchedule1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixSchedule1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixSchedule1.Name = "TortenixSchedule1"
        Me.TortenixSchedule1.Size = New System.Drawing.Size(947, 429)
        Me.TortenixSchedule1.TabIndex = 0
        Me.UltraTabPageControl9.Controls.Add(Me.TortenixEvents1)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(947, 429)
        Me.TortenixEvents1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixEvents1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixEvents1.Name = "TortenixEvents1"
        Me.TortenixEvents1.Size = New System.Drawing.Size(947, 429)
        Me.TortenixEvents1.TabIndex = 0
        Me.TabPayDetails.Controls.Add(Me.meSortCode)
        Me.TabPayDetails.Controls.Add(Me.txtBankAccountName)
        Me.TabPayDetails.Controls.Add(Me.txtBankAccountNo)
        Me.TabPayDetails.Controls.Add(Me.lblBankAccountName)
        Me.TabPayDetails.Controls.Add(Me.lblBankAccountSortCode)
        Me.TabPayDetails.Controls.Add(Me.lblBankAccountNo)
        Me.TabPayDetails.Controls.Add(Me.txtPoliceCheckRef)
        Me.TabPayDetails.Controls.Add(Me.lblDateStarted)
        Me.TabPayDetails.Controls.Add(Me.UltraLabel2)
        Me.TabPayDetails.Controls.Add(Me.gbxEmploymentStatus)
        Me.TabPayDetails.Controls.Add(Me.dtpDOB)
        Me.TabPayDetails.Controls.Add(Me.Label1)
        Me.TabPayDetails.Controls.Add(Me.dtpPoliceCheckSubmitted)
        Me.TabPayDetails.Controls.Add(Me.chkQualifiedTeacher)
        Me.TabPayDetails.Controls.Add(Me.dtpPoliceCheck)
        Me.TabPayDetails.Controls.Add(Me.txtPayReference)
        Me.TabPayDetails.Controls.Add(Me.dtpDateStarted)
        Me.TabPayDetails.Controls.Add(Me.lblMinimumHours)
        Me.TabPayDetails.Controls.Add(Me.dtpDateFinished)
        Me.TabPayDetails.Controls.Add(Me.txtTravelBase)
        Me.TabPayDetails.Controls.Add(Me.lblMaximumHours)
        Me.TabPayDetails.Controls.Add(Me.txtDfEENo)
        Me.TabPayDetails.Controls.Add(Me.txtNINumber)
        Me.TabPayDetails.Controls.Add(Me.lblNINumber)
        Me.TabPayDetails.Controls.Add(Me.txtMinimumHours)
        Me.TabPayDetails.Controls.Add(Me.lblDfEENo)
        Me.TabPayDetails.Controls.Add(Me.txtMaximumHours)
        Me.TabPayDetails.Controls.Add(Me.lblTravelBase)
        Me.TabPayDetails.Controls.Add(Me.lblPoliceCheckSubmit)
        Me.TabPayDetails.Controls.Add(Me.gbxPaycode)
        Me.TabPayDetails.Controls.Add(Me.lblDOB)
        Me.TabPayDetails.Controls.Add(Me.lblPayReference)
        Me.TabPayDetails.Controls.Add(Me.lblDateFinished)
        Me.TabPayDetails.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabPayDetails.Name = "TabPayDetails"
        Me.TabPayDetails.Size = New System.Drawing.Size(947, 429)
        Me.meSortCode.CausesValidation = False
        Me.meSortCode.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.meSortCode.InputMask = "##-##-##"
        Me.meSortCode.Location = New System.Drawing.Point(753, 275)
        Me.meSortCode.Name = "meSortCode"
        Me.meSortCode.NonAutoSizeHeight = 20
        Me.meSortCode.Size = New System.Drawing.Size(100, 20)
        Me.meSortCode.TabIndex = 45
        Me.meSortCode.Text = "--"
        Me.PadlockExtender1.SetEnablePadlock(Me.txtBankAccountName, Tortenix.CoreV4.EnableType.[Default])
        Me.txtBankAccountName.Location = New System.Drawing.Point(753, 301)
        Me.txtBankAccountName.Name = "txtBankAccountName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtBankAccountName, 2)
        Me.txtBankAccountName.Size = New System.Drawing.Size(100, 21)
        Me.txtBankAccountName.TabIndex = 18
        UltraToolTipInfo7.ToolTipTextFormatted = "Enter the teacher's bank<br/>account name.<br/>"
        UltraToolTipInfo7.ToolTipTitle = "Bank Account Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBankAccountName, UltraToolTipInfo7)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtBankAccountNo, Tortenix.CoreV4.EnableType.[Default])
        Me.txtBankAccountNo.Location = New System.Drawing.Point(753, 247)
        Me.txtBankAccountNo.Name = "txtBankAccountNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtBankAccountNo, 2)
        Me.txtBankAccountNo.Size = New System.Drawing.Size(100, 21)
        Me.txtBankAccountNo.TabIndex = 16
        UltraToolTipInfo8.ToolTipTextFormatted = "Enter the teacher's bank<br/>account number.<br/>"
        UltraToolTipInfo8.ToolTipTitle = "Bank Account Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBankAccountNo, UltraToolTipInfo8)
        Appearance159.TextHAlignAsString = "Right"
        Appearance159.TextVAlignAsString = "Middle"
        Me.lblBankAccountName.Appearance = Appearance159
        Me.lblBankAccountName.Location = New System.Drawing.Point(627, 301)
        Me.lblBankAccountName.Name = "lblBankAccountName"
        Me.lblBankAccountName.Size = New System.Drawing.Size(120, 23)
        Me.lblBankAccountName.TabIndex = 44
        Me.lblBankAccountName.Text = "Bank Account Name:"
        UltraToolTipInfo9.ToolTipTextFormatted = "Enter the teacher's bank<br/>account name.<br/>"
        UltraToolTipInfo9.ToolTipTitle = "Bank Account Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBankAccountName, UltraToolTipInfo9)
        Appearance160.TextHAlignAsString = "Right"
        Appearance160.TextVAlignAsString = "Middle"
        Me.lblBankAccountSortCode.Appearance = Appearance160
        Me.lblBankAccountSortCode.Location = New System.Drawing.Point(610, 274)
        Me.lblBankAccountSortCode.Name = "lblBankAccountSortCode"
        Me.lblBankAccountSortCode.Size = New System.Drawing.Size(137, 23)
        Me.lblBankAccountSortCode.TabIndex = 43
        Me.lblBankAccountSortCode.Text = "Bank Account Sort Code:"
        UltraToolTipInfo10.ToolTipTextFormatted = "Enter the teacher's bank<br/>account sort code.<br/>"
        UltraToolTipInfo10.ToolTipTitle = "Bank Account Sort Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBankAccountSortCode, UltraToolTipInfo10)
        Appearance161.TextHAlignAsString = "Right"
        Appearance161.TextVAlignAsString = "Middle"
        Me.lblBankAccountNo.Appearance = Appearance161
        Me.lblBankAccountNo.Location = New System.Drawing.Point(627, 247)
        Me.lblBankAccountNo.Name = "lblBankAccountNo"
        Me.lblBankAccountNo.Size = New System.Drawing.Size(120, 23)
        Me.lblBankAccountNo.TabIndex = 42
        Me.lblBankAccountNo.Text = "Bank Account Number:"
        UltraToolTipInfo11.ToolTipTextFormatted = "Enter the teacher's bank<br/>account number.<br/>"
        UltraToolTipInfo11.ToolTipTitle = "Bank Account Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBankAccountNo, UltraToolTipInfo11)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPoliceCheckRef, Tortenix.CoreV4.EnableType.[Default])
        Me.txtPoliceCheckRef.Location = New System.Drawing.Point(723, 100)
        Me.txtPoliceCheckRef.MaxLength = 30
        Me.txtPoliceCheckRef.Name = "txtPoliceCheckRef"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPoliceCheckRef, 2)
        Me.txtPoliceCheckRef.Size = New System.Drawing.Size(130, 21)
        Me.txtPoliceCheckRef.TabIndex = 14
        UltraToolTipInfo12.ToolTipTextFormatted = "Enter the reference number that<br/>the DBS have assigned to this<br/>teacher's " & _
            "CRB check.<br/>"
        UltraToolTipInfo12.ToolTipTitle = "DBS Check Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPoliceCheckRef, UltraToolTipInfo12)
        Appearance162.TextHAlignAsString = "Right"
        Me.lblDateStarted.Appearance = Appearance162
        Me.lblDateStarted.Location = New System.Drawing.Point(19, 15)
        Me.lblDateStarted.Name = "lblDateStarted"
        Me.lblDateStarted.Size = New System.Drawing.Size(72, 17)
        Me.lblDateStarted.TabIndex = 30
        Me.lblDateStarted.Text = "Date Started:"
        UltraToolTipInfo13.ToolTipTextFormatted = "Tick the box to enter the<br/>date on which this teacher<br/>started working f" & _
            "or you.<br/>"
        UltraToolTipInfo13.ToolTipTitle = "Date Started"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDateStarted, UltraToolTipInfo13)
        Appearance163.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance163
        Me.UltraLabel2.Location = New System.Drawing.Point(577, 105)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(139, 14)
        Me.UltraLabel2.TabIndex = 40
        Me.UltraLabel2.Text = "DBS Check Ref:"
        UltraToolTipInfo14.ToolTipTextFormatted = "Enter the reference number that<br/>the DBS have assigned to this<br/>teacher's " & _
            "CRB check.<br/>"
        UltraToolTipInfo14.ToolTipTitle = "DBS Check Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo14)
        Me.gbxEmploymentStatus.Controls.Add(Me.optEmploymentStatus)
        Me.gbxEmploymentStatus.Controls.Add(Me.pnlContractFTE)
        Me.gbxEmploymentStatus.Location = New System.Drawing.Point(19, 203)
        Me.gbxEmploymentStatus.Name = "gbxEmploymentStatus"
        Me.gbxEmploymentStatus.Size = New System.Drawing.Size(592, 173)
        Me.gbxEmploymentStatus.TabIndex = 19
        Me.gbxEmploymentStatus.Text = "Employment Status"
        Me.optEmploymentStatus.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem11.DataValue = CType(0, Byte)
        ValueListItem11.DisplayText = "Claim"
        ValueListItem12.DataValue = CType(1, Byte)
        ValueListItem12.DisplayText = "Contract"
        ValueListItem13.DataValue = CType(2, Byte)
        ValueListItem13.DisplayText = "Sub Contract"
        Me.optEmploymentStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem11, ValueListItem12, ValueListItem13})
        Me.optEmploymentStatus.ItemSpacingVertical = 6
        Me.optEmploymentStatus.Location = New System.Drawing.Point(16, 28)
        Me.optEmploymentStatus.Name = "optEmploymentStatus"
        Me.optEmploymentStatus.Size = New System.Drawing.Size(96, 100)
        Me.optEmploymentStatus.TabIndex = 1
        UltraToolTipInfo15.ToolTipTitle = "Employment Status"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optEmploymentStatus, UltraToolTipInfo15)
        Me.pnlContractFTE.Controls.Add(Me.UltraLabel3)
        Me.pnlContractFTE.Controls.Add(Me.dtpFTEDate)
        Me.pnlContractFTE.Controls.Add(Me.cbxContract)
        Me.pnlContractFTE.Controls.Add(Me.dgFTE)
        Me.pnlContractFTE.Controls.Add(Me.btnNewFTE)
        Me.pnlContractFTE.Location = New System.Drawing.Point(112, 28)
        Me.pnlContractFTE.Name = "pnlContractFTE"
        Me.pnlContractFTE.Size = New System.Drawing.Size(473, 139)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlContractFTE, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlContractFTE.TabIndex = 38
        Appearance164.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance164
        Me.UltraLabel3.Location = New System.Drawing.Point(217, 39)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(59, 23)
        Me.UltraLabel3.TabIndex = 37
        Me.UltraLabel3.Text = "Contract:"
        UltraToolTipInfo16.ToolTipTextFormatted = "Items for which the teacher<br/>requires reimbursement.<br/>"
        UltraToolTipInfo16.ToolTipTitle = "Expenses"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel3, UltraToolTipInfo16)
        Me.dtpFTEDate.DateTime = New Date(2010, 8, 3, 0, 0, 0, 0)
        Me.dtpFTEDate.Location = New System.Drawing.Point(280, 105)
        Me.dtpFTEDate.Name = "dtpFTEDate"
        Me.dtpFTEDate.Size = New System.Drawing.Size(144, 21)
        Me.dtpFTEDate.TabIndex = 36
        UltraToolTipInfo17.ToolTipTextFormatted = "Choose a date on which the<br/>new FTE will come into play.<br/>"
        UltraToolTipInfo17.ToolTipTitle = "Add new FTE"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFTEDate, UltraToolTipInfo17)
        Me.dtpFTEDate.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        Me.cbxContract.Location = New System.Drawing.Point(282, 39)
        Me.cbxContract.Name = "cbxContract"
        Me.cbxContract.Size = New System.Drawing.Size(183, 22)
        Me.cbxContract.TabIndex = 0
        UltraToolTipInfo18.ToolTipTextFormatted = "Tick the box and select the&edsp;<br/>teacher's contract."
        UltraToolTipInfo18.ToolTipTitle = "Contract"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxContract, UltraToolTipInfo18)
        Me.dgFTE.DataSource = Me.bsFTE
        Me.dgFTE.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn11.Header.VisiblePosition = 1
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.Caption = "FTE Date"
        UltraGridColumn12.Header.VisiblePosition = 2
        UltraGridColumn13.Header.VisiblePosition = 3
        UltraGridColumn13.MaxValue = New Decimal(New Integer() {1, 0, 0, 0})
        UltraGridColumn13.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        UltraGridColumn14.Header.VisiblePosition = 0
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 4
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 5
        UltraGridColumn16.Hidden = True
        UltraGridBand11.Columns.AddRange(New Object() {UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16})
        Me.dgFTE.DisplayLayout.BandsSerializer.Add(UltraGridBand11)
        Me.dgFTE.Location = New System.Drawing.Point(3, 3)
        Me.dgFTE.Name = "dgFTE"
        Me.dgFTE.Size = New System.Drawing.Size(184, 133)
        Me.dgFTE.TabIndex = 3
        Me.bsFTE.DataSource = GetType(Tortenix.DataObject.Models.tblTeacherFTE)
        Me.btnNewFTE.Location = New System.Drawing.Point(193, 104)
        Me.btnNewFTE.Name = "btnNewFTE"
        Me.btnNewFTE.Size = New System.Drawing.Size(83, 23)
        Me.InboxControlStyler1.SetStyleSettings(Me.btnNewFTE, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.btnNewFTE.TabIndex = 2
        Me.btnNewFTE.Text = "Add New FTE"
        UltraToolTipInfo19.ToolTipTextFormatted = "Choose a date on which the<br/>new FTE will come into play.<br/>"
        UltraToolTipInfo19.ToolTipTitle = "Add new FTE"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnNewFTE, UltraToolTipInfo19)
        Me.dtpDOB.BackColor = System.Drawing.Color.Transparent
        Me.dtpDOB.Checked = True
        Me.dtpDOB.Location = New System.Drawing.Point(722, 8)
        Me.dtpDOB.Name = "dtpDOB"
        Me.dtpDOB.Size = New System.Drawing.Size(131, 28)
        Me.dtpDOB.TabIndex = 11
        UltraToolTipInfo20.ToolTipTextFormatted = "Tick the box and enter a<br/>date to record the teacher's<br/>date of birth.<br/>"
        UltraToolTipInfo20.ToolTipTitle = "Date of Birth"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDOB, UltraToolTipInfo20)
        Me.dtpDOB.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        Appearance165.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance165
        Me.Label1.Location = New System.Drawing.Point(577, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(139, 19)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "DBS Check Completed:"
        UltraToolTipInfo21.ToolTipTextFormatted = "Tick the box and enter the date on which<br/>this teacher's DBS check is ret" & _
            "urned.<br/>"
        UltraToolTipInfo21.ToolTipTitle = "Disclosure and Barring Service Check Completed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label1, UltraToolTipInfo21)
        Me.dtpPoliceCheckSubmitted.BackColor = System.Drawing.Color.Transparent
        Me.dtpPoliceCheckSubmitted.Checked = True
        Me.dtpPoliceCheckSubmitted.Location = New System.Drawing.Point(722, 37)
        Me.dtpPoliceCheckSubmitted.Name = "dtpPoliceCheckSubmitted"
        Me.dtpPoliceCheckSubmitted.Size = New System.Drawing.Size(131, 28)
        Me.dtpPoliceCheckSubmitted.TabIndex = 12
        UltraToolTipInfo22.ToolTipTextFormatted = "Tick the box and enter a date when you <br/>submit this teacher's DRS check form." & _
            "<br/>"
        UltraToolTipInfo22.ToolTipTitle = "Disclosure and Barring Service Check Submitted"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpPoliceCheckSubmitted, UltraToolTipInfo22)
        Me.dtpPoliceCheckSubmitted.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        Me.chkQualifiedTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkQualifiedTeacher.Location = New System.Drawing.Point(615, 130)
        Me.chkQualifiedTeacher.Name = "chkQualifiedTeacher"
        Me.chkQualifiedTeacher.Size = New System.Drawing.Size(120, 20)
        Me.chkQualifiedTeacher.TabIndex = 15
        Me.chkQualifiedTeacher.Text = "Qualified Teacher"
        UltraToolTipInfo23.ToolTipTextFormatted = "Tick the box if this teacher <br/>has qualified tracher status."
        UltraToolTipInfo23.ToolTipTitle = "Qualified Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkQualifiedTeacher, UltraToolTipInfo23)
        Me.dtpPoliceCheck.BackColor = System.Drawing.Color.Transparent
        Me.dtpPoliceCheck.Checked = True
        Me.dtpPoliceCheck.Location = New System.Drawing.Point(722, 66)
        Me.dtpPoliceCheck.Name = "dtpPoliceCheck"
        Me.dtpPoliceCheck.Size = New System.Drawing.Size(131, 28)
        Me.dtpPoliceCheck.TabIndex = 13
        UltraToolTipInfo24.ToolTipTextFormatted = "Tick the box and enter the date on which<br/>this teacher's DBS check is ret" & _
            "urned.<br/>"
        UltraToolTipInfo24.ToolTipTitle = "Disclosure and Barring Service Check Completed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpPoliceCheck, UltraToolTipInfo24)
        Me.dtpPoliceCheck.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPayReference, Tortenix.CoreV4.EnableType.[Default])
        Me.txtPayReference.Location = New System.Drawing.Point(97, 39)
        Me.txtPayReference.MaxLength = 20
        Me.txtPayReference.Name = "txtPayReference"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPayReference, 2)
        Me.txtPayReference.Size = New System.Drawing.Size(149, 21)
        Me.txtPayReference.TabIndex = 3
        UltraToolTipInfo25.ToolTipText = "Type the teacher's pay reference number"
        UltraToolTipInfo25.ToolTipTitle = "Pay Reference"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayReference, UltraToolTipInfo25)
        Me.dtpDateStarted.BackColor = System.Drawing.Color.Transparent
        Me.dtpDateStarted.Checked = True
        Me.dtpDateStarted.Location = New System.Drawing.Point(97, 9)
        Me.dtpDateStarted.Name = "dtpDateStarted"
        Me.dtpDateStarted.Size = New System.Drawing.Size(135, 28)
        Me.dtpDateStarted.TabIndex = 2
        UltraToolTipInfo26.ToolTipTextFormatted = "Tick the box to enter the<br/>date on which this teacher<br/>started working f" & _
            "or you.<br/>"
        UltraToolTipInfo26.ToolTipTitle = "Date Started"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDateStarted, UltraToolTipInfo26)
        Me.dtpDateStarted.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        Appearance166.TextHAlignAsString = "Right"
        Me.lblMinimumHours.Appearance = Appearance166
        Me.lblMinimumHours.Location = New System.Drawing.Point(1, 151)
        Me.lblMinimumHours.Name = "lblMinimumHours"
        Me.lblMinimumHours.Size = New System.Drawing.Size(90, 23)
        Me.lblMinimumHours.TabIndex = 9
        Me.lblMinimumHours.Text = "Minimum Hours:"
        UltraToolTipInfo27.ToolTipTextFormatted = "Type the minimum number of <br/>hours that this teacher must <br/>work each week." & _
            "&edsp;&edsp;This only <br/>applies to claims teachers."
        UltraToolTipInfo27.ToolTipTitle = "Minimum Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblMinimumHours, UltraToolTipInfo27)
        Me.dtpDateFinished.BackColor = System.Drawing.Color.Transparent
        Me.dtpDateFinished.Checked = True
        Me.dtpDateFinished.Location = New System.Drawing.Point(325, 9)
        Me.dtpDateFinished.Name = "dtpDateFinished"
        Me.dtpDateFinished.Size = New System.Drawing.Size(129, 28)
        Me.dtpDateFinished.TabIndex = 9
        UltraToolTipInfo28.ToolTipTextFormatted = "Tick the box and enter the<br/>date on which this teacher<br/>stopped (or will st" & _
            "op) working<br/>for you.<br/>"
        UltraToolTipInfo28.ToolTipTitle = "Date Finished"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDateFinished, UltraToolTipInfo28)
        Me.dtpDateFinished.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtTravelBase, Tortenix.CoreV4.EnableType.[Default])
        Me.txtTravelBase.Location = New System.Drawing.Point(97, 120)
        Me.txtTravelBase.MaxLength = 30
        Me.txtTravelBase.Name = "txtTravelBase"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtTravelBase, 2)
        Me.txtTravelBase.Size = New System.Drawing.Size(201, 21)
        Me.txtTravelBase.TabIndex = 6
        UltraToolTipInfo29.ToolTipTextFormatted = "Type the location from where<br/> the teacher will travel to work <br/>each day." & _
            ""
        UltraToolTipInfo29.ToolTipTitle = "Travel Base"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTravelBase, UltraToolTipInfo29)
        Appearance167.TextHAlignAsString = "Right"
        Me.lblMaximumHours.Appearance = Appearance167
        Me.lblMaximumHours.Location = New System.Drawing.Point(1, 178)
        Me.lblMaximumHours.Name = "lblMaximumHours"
        Me.lblMaximumHours.Size = New System.Drawing.Size(90, 23)
        Me.lblMaximumHours.TabIndex = 8
        Me.lblMaximumHours.Text = "Maximum Hours:"
        UltraToolTipInfo30.ToolTipTextFormatted = "Type the maximum number of <br/>hours that this teacher is <br/>available to wor" & _
            "k each week.&edsp;&edsp;<br/>This only applies to claims teachers."
        UltraToolTipInfo30.ToolTipTitle = "Maximum Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblMaximumHours, UltraToolTipInfo30)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDfEENo, Tortenix.CoreV4.EnableType.[Default])
        Me.txtDfEENo.Location = New System.Drawing.Point(97, 93)
        Me.txtDfEENo.MaxLength = 12
        Me.txtDfEENo.Name = "txtDfEENo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDfEENo, 2)
        Me.txtDfEENo.Size = New System.Drawing.Size(149, 21)
        Me.txtDfEENo.TabIndex = 5
        UltraToolTipInfo31.ToolTipText = "Type the teacher's DCSF number."
        UltraToolTipInfo31.ToolTipTitle = "Department for Children, Schools and Families Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDfEENo, UltraToolTipInfo31)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtNINumber, Tortenix.CoreV4.EnableType.[Default])
        Me.txtNINumber.Location = New System.Drawing.Point(97, 66)
        Me.txtNINumber.MaxLength = 9
        Me.txtNINumber.Name = "txtNINumber"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtNINumber, 2)
        Me.txtNINumber.Size = New System.Drawing.Size(100, 21)
        Me.txtNINumber.TabIndex = 4
        UltraToolTipInfo32.ToolTipTextFormatted = "Type the teacher's national<br/> insurance (social security) <br/>number."
        UltraToolTipInfo32.ToolTipTitle = "National Insurance Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNINumber, UltraToolTipInfo32)
        Appearance168.TextHAlignAsString = "Right"
        Me.lblNINumber.Appearance = Appearance168
        Me.lblNINumber.Location = New System.Drawing.Point(19, 70)
        Me.lblNINumber.Name = "lblNINumber"
        Me.lblNINumber.Size = New System.Drawing.Size(72, 17)
        Me.lblNINumber.TabIndex = 29
        Me.lblNINumber.Text = "NI Number:"
        UltraToolTipInfo33.ToolTipTextFormatted = "Type the teacher's national<br/> insurance (social security) <br/>number."
        UltraToolTipInfo33.ToolTipTitle = "National Insurance Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblNINumber, UltraToolTipInfo33)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMinimumHours, Tortenix.CoreV4.EnableType.[Default])
        Me.txtMinimumHours.Location = New System.Drawing.Point(97, 147)
        Me.txtMinimumHours.MaxLength = 10
        Me.txtMinimumHours.Name = "txtMinimumHours"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMinimumHours, 2)
        Me.txtMinimumHours.Size = New System.Drawing.Size(100, 21)
        Me.txtMinimumHours.TabIndex = 7
        UltraToolTipInfo34.ToolTipTextFormatted = "Type the minimum number of <br/>hours that this teacher must <br/>work each week." & _
            "&edsp;&edsp;This only <br/>applies to claims teachers."
        UltraToolTipInfo34.ToolTipTitle = "Minimum Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMinimumHours, UltraToolTipInfo34)
        Appearance169.TextHAlignAsString = "Right"
        Me.lblDfEENo.Appearance = Appearance169
        Me.lblDfEENo.Location = New System.Drawing.Point(19, 97)
        Me.lblDfEENo.Name = "lblDfEENo"
        Me.lblDfEENo.Size = New System.Drawing.Size(72, 23)
        Me.lblDfEENo.TabIndex = 28
        Me.lblDfEENo.Text = "DCSF No:"
        UltraToolTipInfo35.ToolTipText = "Type the teacher's DCSF number."
        UltraToolTipInfo35.ToolTipTitle = "Department for Children, Schools and Families Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDfEENo, UltraToolTipInfo35)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMaximumHours, Tortenix.CoreV4.EnableType.[Default])
        Me.txtMaximumHours.Location = New System.Drawing.Point(97, 174)
        Me.txtMaximumHours.MaxLength = 10
        Me.txtMaximumHours.Name = "txtMaximumHours"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMaximumHours, 2)
        Me.txtMaximumHours.Size = New System.Drawing.Size(100, 21)
        Me.txtMaximumHours.TabIndex = 8
        UltraToolTipInfo36.ToolTipTextFormatted = "Type the maximum number of <br/>hours that this teacher is <br/>available to wor" & _
            "k each week.&edsp;&edsp;<br/>This only applies to claims teachers."
        UltraToolTipInfo36.ToolTipTitle = "Maximum Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMaximumHours, UltraToolTipInfo36)
        Appearance170.TextHAlignAsString = "Right"
        Me.lblTravelBase.Appearance = Appearance170
        Me.lblTravelBase.Location = New System.Drawing.Point(19, 124)
        Me.lblTravelBase.Name = "lblTravelBase"
        Me.lblTravelBase.Size = New System.Drawing.Size(72, 23)
        Me.lblTravelBase.TabIndex = 27
        Me.lblTravelBase.Text = "Travel Base:"
        UltraToolTipInfo37.ToolTipTextFormatted = "Type the location from where<br/> the teacher will travel to work <br/>each day." & _
            ""
        UltraToolTipInfo37.ToolTipTitle = "Travel Base"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblTravelBase, UltraToolTipInfo37)
        Appearance171.TextHAlignAsString = "Right"
        Me.lblPoliceCheckSubmit.Appearance = Appearance171
        Me.lblPoliceCheckSubmit.Location = New System.Drawing.Point(587, 46)
        Me.lblPoliceCheckSubmit.Name = "lblPoliceCheckSubmit"
        Me.lblPoliceCheckSubmit.Size = New System.Drawing.Size(129, 19)
        Me.lblPoliceCheckSubmit.TabIndex = 23
        Me.lblPoliceCheckSubmit.Text = "DBS Check Submitted:"
        UltraToolTipInfo38.ToolTipTextFormatted = "Tick the box and enter a date when you <br/>submit this teacher's DBS check form." & _
            "<br/>"
        UltraToolTipInfo38.ToolTipTitle = "Disclosure and Barring Service Check Submitted"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPoliceCheckSubmit, UltraToolTipInfo38)
        Me.gbxPaycode.Controls.Add(Me.lblTravelCode)
        Me.gbxPaycode.Controls.Add(Me.txtExpenseCode)
        Me.gbxPaycode.Controls.Add(Me.txtSickPayCode)
        Me.gbxPaycode.Controls.Add(Me.txtBackPayCode)
        Me.gbxPaycode.Controls.Add(Me.txtPayCode)
        Me.gbxPaycode.Controls.Add(Me.lblSickPayCode)
        Me.gbxPaycode.Controls.Add(Me.lblBackPayCode)
        Me.gbxPaycode.Controls.Add(Me.lblPayCode)
        Me.gbxPaycode.Location = New System.Drawing.Point(324, 67)
        Me.gbxPaycode.Name = "gbxPaycode"
        Me.gbxPaycode.Size = New System.Drawing.Size(199, 128)
        Me.gbxPaycode.TabIndex = 10
        Me.gbxPaycode.Text = "Pay Codes"
        UltraToolTipInfo39.ToolTipText = "Teacher Pay Codes."
        UltraToolTipInfo39.ToolTipTitle = "Pay Codes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxPaycode, UltraToolTipInfo39)
        Appearance172.TextHAlignAsString = "Right"
        Me.lblTravelCode.Appearance = Appearance172
        Me.lblTravelCode.Location = New System.Drawing.Point(9, 100)
        Me.lblTravelCode.Name = "lblTravelCode"
        Me.lblTravelCode.Size = New System.Drawing.Size(59, 23)
        Me.lblTravelCode.TabIndex = 0
        Me.lblTravelCode.Text = "Expenses:"
        UltraToolTipInfo40.ToolTipTextFormatted = "Items for which the teacher<br/>requires reimbursement.<br/>"
        UltraToolTipInfo40.ToolTipTitle = "Expenses"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblTravelCode, UltraToolTipInfo40)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtExpenseCode, Tortenix.CoreV4.EnableType.[Default])
        Me.txtExpenseCode.Location = New System.Drawing.Point(76, 96)
        Me.txtExpenseCode.MaxLength = 10
        Me.txtExpenseCode.Name = "txtExpenseCode"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtExpenseCode, 2)
        Me.txtExpenseCode.Size = New System.Drawing.Size(100, 21)
        Me.txtExpenseCode.TabIndex = 4
        UltraToolTipInfo41.ToolTipTextFormatted = "Items for which the teacher<br/>requires reimbursement.<br/>"
        UltraToolTipInfo41.ToolTipTitle = "Expenses"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtExpenseCode, UltraToolTipInfo41)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSickPayCode, Tortenix.CoreV4.EnableType.[Default])
        Me.txtSickPayCode.Location = New System.Drawing.Point(76, 71)
        Me.txtSickPayCode.MaxLength = 10
        Me.txtSickPayCode.Name = "txtSickPayCode"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSickPayCode, 2)
        Me.txtSickPayCode.Size = New System.Drawing.Size(100, 21)
        Me.txtSickPayCode.TabIndex = 3
        UltraToolTipInfo42.ToolTipTextFormatted = "Pay for items that have...<br/>a) been recorded in the diary<br/>as undelivered " & _
            "due to teacher<br/>sickness... or...<br/>b) been entered manually as<br/>sick pay.<b" & _
            "r/>"
        UltraToolTipInfo42.ToolTipTitle = "Sick Pay"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSickPayCode, UltraToolTipInfo42)
    End Sub

End Class
