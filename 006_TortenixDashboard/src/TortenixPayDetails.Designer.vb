<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixPayDetails
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblTeacherFTE", -1)
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FTEDate")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FTE")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherFTE")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txtBankAccountName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBankAccountSortCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBankAccountNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblBankAccountName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblBankAccountSortCode = New Infragistics.Win.Misc.UltraLabel()
        Me.lblBankAccountNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPoliceCheckRef = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblDateStarted = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxEmploymentStatus = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optEmploymentStatus = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.pnlContractFTE = New System.Windows.Forms.Panel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFTEDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cbxContract = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dgFTE = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnNewFTE = New System.Windows.Forms.Button()
        Me.dtpDOB = New Tortenix.Dashboard.TortenixDatePicker()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpPoliceCheckSubmitted = New Tortenix.Dashboard.TortenixDatePicker()
        Me.chkQualifiedTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpPoliceCheck = New Tortenix.Dashboard.TortenixDatePicker()
        Me.txtPayReference = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.dtpDateStarted = New Tortenix.Dashboard.TortenixDatePicker()
        Me.dtpDateFinished = New Tortenix.Dashboard.TortenixDatePicker()
        Me.txtTravelBase = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtDfEENo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtNINumber = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblNINumber = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDfEENo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTravelBase = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPoliceCheckSubmit = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxPaycode = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblTravelCode = New Infragistics.Win.Misc.UltraLabel()
        Me.txtExpenseCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSickPayCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBackPayCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblSickPayCode = New Infragistics.Win.Misc.UltraLabel()
        Me.lblBackPayCode = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPayCode = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDOB = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPayReference = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDateFinished = New Infragistics.Win.Misc.UltraLabel()
        Me.bsTeacherFTE = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.txtBankAccountName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankAccountSortCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankAccountNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPoliceCheckRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxEmploymentStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxEmploymentStatus.SuspendLayout()
        CType(Me.optEmploymentStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContractFTE.SuspendLayout()
        CType(Me.dtpFTEDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxContract, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFTE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQualifiedTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayReference, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTravelBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDfEENo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNINumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPaycode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPaycode.SuspendLayout()
        CType(Me.txtExpenseCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSickPayCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBackPayCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTeacherFTE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtBankAccountName
        '
        Me.txtBankAccountName.Location = New System.Drawing.Point(840, 373)
        Me.txtBankAccountName.Name = "txtBankAccountName"
        Me.txtBankAccountName.Size = New System.Drawing.Size(100, 21)
        Me.txtBankAccountName.TabIndex = 80
        '
        'txtBankAccountSortCode
        '
        Me.txtBankAccountSortCode.Location = New System.Drawing.Point(840, 346)
        Me.txtBankAccountSortCode.Name = "txtBankAccountSortCode"
        Me.txtBankAccountSortCode.Size = New System.Drawing.Size(100, 21)
        Me.txtBankAccountSortCode.TabIndex = 79
        '
        'txtBankAccountNo
        '
        Me.txtBankAccountNo.Location = New System.Drawing.Point(840, 319)
        Me.txtBankAccountNo.Name = "txtBankAccountNo"
        Me.txtBankAccountNo.Size = New System.Drawing.Size(100, 21)
        Me.txtBankAccountNo.TabIndex = 78
        '
        'lblBankAccountName
        '
        Appearance24.TextHAlignAsString = "Right"
        Appearance24.TextVAlignAsString = "Middle"
        Me.lblBankAccountName.Appearance = Appearance24
        Me.lblBankAccountName.Location = New System.Drawing.Point(712, 373)
        Me.lblBankAccountName.Name = "lblBankAccountName"
        Me.lblBankAccountName.Size = New System.Drawing.Size(120, 23)
        Me.lblBankAccountName.TabIndex = 77
        Me.lblBankAccountName.Text = "Bank Account Name:"
        '
        'lblBankAccountSortCode
        '
        Appearance23.TextHAlignAsString = "Right"
        Appearance23.TextVAlignAsString = "Middle"
        Me.lblBankAccountSortCode.Appearance = Appearance23
        Me.lblBankAccountSortCode.Location = New System.Drawing.Point(697, 346)
        Me.lblBankAccountSortCode.Name = "lblBankAccountSortCode"
        Me.lblBankAccountSortCode.Size = New System.Drawing.Size(137, 23)
        Me.lblBankAccountSortCode.TabIndex = 76
        Me.lblBankAccountSortCode.Text = "Bank Account Sort Code:"
        '
        'lblBankAccountNo
        '
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblBankAccountNo.Appearance = Appearance9
        Me.lblBankAccountNo.Location = New System.Drawing.Point(712, 317)
        Me.lblBankAccountNo.Name = "lblBankAccountNo"
        Me.lblBankAccountNo.Size = New System.Drawing.Size(120, 23)
        Me.lblBankAccountNo.TabIndex = 75
        Me.lblBankAccountNo.Text = "Bank Account Number:"
        '
        'txtPoliceCheckRef
        '
        Me.txtPoliceCheckRef.Location = New System.Drawing.Point(810, 121)
        Me.txtPoliceCheckRef.MaxLength = 30
        Me.txtPoliceCheckRef.Name = "txtPoliceCheckRef"
        Me.txtPoliceCheckRef.Size = New System.Drawing.Size(130, 21)
        Me.txtPoliceCheckRef.TabIndex = 74
        '
        'lblDateStarted
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblDateStarted.Appearance = Appearance1
        Me.lblDateStarted.Location = New System.Drawing.Point(26, 15)
        Me.lblDateStarted.Name = "lblDateStarted"
        Me.lblDateStarted.Size = New System.Drawing.Size(72, 17)
        Me.lblDateStarted.TabIndex = 66
        Me.lblDateStarted.Text = "Date Started:"
        '
        'UltraLabel2
        '
        Appearance45.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance45
        Me.UltraLabel2.Location = New System.Drawing.Point(664, 126)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(139, 14)
        Me.UltraLabel2.TabIndex = 73
        Me.UltraLabel2.Text = "CRB Check Ref:"
        '
        'gbxEmploymentStatus
        '
        Me.gbxEmploymentStatus.Controls.Add(Me.optEmploymentStatus)
        Me.gbxEmploymentStatus.Controls.Add(Me.pnlContractFTE)
        Me.gbxEmploymentStatus.Location = New System.Drawing.Point(26, 237)
        Me.gbxEmploymentStatus.Name = "gbxEmploymentStatus"
        Me.gbxEmploymentStatus.Size = New System.Drawing.Size(665, 173)
        Me.gbxEmploymentStatus.TabIndex = 67
        Me.gbxEmploymentStatus.Text = "Employment Status"
        '
        'optEmploymentStatus
        '
        Me.optEmploymentStatus.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = CType(0, Byte)
        ValueListItem1.DisplayText = "Claim"
        ValueListItem2.DataValue = CType(1, Byte)
        ValueListItem2.DisplayText = "Contract"
        ValueListItem3.DataValue = CType(2, Byte)
        ValueListItem3.DisplayText = "Sub Contract"
        Me.optEmploymentStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optEmploymentStatus.ItemSpacingVertical = 6
        Me.optEmploymentStatus.Location = New System.Drawing.Point(16, 28)
        Me.optEmploymentStatus.Name = "optEmploymentStatus"
        Me.optEmploymentStatus.Size = New System.Drawing.Size(96, 100)
        Me.optEmploymentStatus.TabIndex = 37
        '
        'pnlContractFTE
        '
        Me.pnlContractFTE.Controls.Add(Me.UltraLabel3)
        Me.pnlContractFTE.Controls.Add(Me.dtpFTEDate)
        Me.pnlContractFTE.Controls.Add(Me.cbxContract)
        Me.pnlContractFTE.Controls.Add(Me.dgFTE)
        Me.pnlContractFTE.Controls.Add(Me.btnNewFTE)
        Me.pnlContractFTE.Location = New System.Drawing.Point(112, 28)
        Me.pnlContractFTE.Name = "pnlContractFTE"
        Me.pnlContractFTE.Size = New System.Drawing.Size(547, 139)
        Me.pnlContractFTE.TabIndex = 38
        '
        'UltraLabel3
        '
        Appearance22.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance22
        Me.UltraLabel3.Location = New System.Drawing.Point(285, 38)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(59, 23)
        Me.UltraLabel3.TabIndex = 37
        Me.UltraLabel3.Text = "Contract:"
        '
        'dtpFTEDate
        '
        Me.dtpFTEDate.DateTime = New Date(2010, 8, 3, 0, 0, 0, 0)
        Me.dtpFTEDate.Location = New System.Drawing.Point(348, 104)
        Me.dtpFTEDate.Name = "dtpFTEDate"
        Me.dtpFTEDate.Size = New System.Drawing.Size(144, 21)
        Me.dtpFTEDate.TabIndex = 36
        Me.dtpFTEDate.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        '
        'cbxContract
        '
        Me.cbxContract.CheckedListSettings.CheckStateMember = ""
        Me.cbxContract.Location = New System.Drawing.Point(350, 38)
        Me.cbxContract.Name = "cbxContract"
        Me.cbxContract.Size = New System.Drawing.Size(183, 22)
        Me.cbxContract.TabIndex = 0
        '
        'dgFTE
        '
        Me.dgFTE.DataSource = Me.bsTeacherFTE
        Me.dgFTE.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn9.Header.VisiblePosition = 0
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.Header.VisiblePosition = 1
        UltraGridColumn11.Header.VisiblePosition = 2
        UltraGridColumn11.MaxValue = New Decimal(New Integer() {1, 0, 0, 0})
        UltraGridColumn11.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        UltraGridColumn16.Header.VisiblePosition = 3
        UltraGridColumn16.Hidden = True
        UltraGridColumn1.Header.VisiblePosition = 4
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 5
        UltraGridColumn2.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn16, UltraGridColumn1, UltraGridColumn2})
        Me.dgFTE.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgFTE.Location = New System.Drawing.Point(3, 3)
        Me.dgFTE.Name = "dgFTE"
        Me.dgFTE.Size = New System.Drawing.Size(252, 133)
        Me.dgFTE.TabIndex = 3
        '
        'btnNewFTE
        '
        Me.btnNewFTE.Location = New System.Drawing.Point(261, 103)
        Me.btnNewFTE.Name = "btnNewFTE"
        Me.btnNewFTE.Size = New System.Drawing.Size(83, 23)
        Me.btnNewFTE.TabIndex = 2
        Me.btnNewFTE.Text = "Add New FTE"
        '
        'dtpDOB
        '
        Me.dtpDOB.BackColor = System.Drawing.Color.Transparent
        Me.dtpDOB.Checked = True
        Me.dtpDOB.Location = New System.Drawing.Point(809, 12)
        Me.dtpDOB.Name = "dtpDOB"
        Me.dtpDOB.Size = New System.Drawing.Size(131, 28)
        Me.dtpDOB.TabIndex = 72
        Me.dtpDOB.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        '
        'Label1
        '
        Appearance32.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance32
        Me.Label1.Location = New System.Drawing.Point(664, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(139, 19)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "CRB Check Completed:"
        '
        'dtpPoliceCheckSubmitted
        '
        Me.dtpPoliceCheckSubmitted.BackColor = System.Drawing.Color.Transparent
        Me.dtpPoliceCheckSubmitted.Checked = True
        Me.dtpPoliceCheckSubmitted.Location = New System.Drawing.Point(809, 58)
        Me.dtpPoliceCheckSubmitted.Name = "dtpPoliceCheckSubmitted"
        Me.dtpPoliceCheckSubmitted.Size = New System.Drawing.Size(131, 28)
        Me.dtpPoliceCheckSubmitted.TabIndex = 71
        Me.dtpPoliceCheckSubmitted.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        '
        'chkQualifiedTeacher
        '
        Me.chkQualifiedTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkQualifiedTeacher.Location = New System.Drawing.Point(697, 166)
        Me.chkQualifiedTeacher.Name = "chkQualifiedTeacher"
        Me.chkQualifiedTeacher.Size = New System.Drawing.Size(120, 20)
        Me.chkQualifiedTeacher.TabIndex = 54
        Me.chkQualifiedTeacher.Text = "Qualified Teacher"
        '
        'dtpPoliceCheck
        '
        Me.dtpPoliceCheck.BackColor = System.Drawing.Color.Transparent
        Me.dtpPoliceCheck.Checked = True
        Me.dtpPoliceCheck.Location = New System.Drawing.Point(809, 87)
        Me.dtpPoliceCheck.Name = "dtpPoliceCheck"
        Me.dtpPoliceCheck.Size = New System.Drawing.Size(131, 28)
        Me.dtpPoliceCheck.TabIndex = 70
        Me.dtpPoliceCheck.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        '
        'txtPayReference
        '
        Me.txtPayReference.Location = New System.Drawing.Point(104, 38)
        Me.txtPayReference.MaxLength = 20
        Me.txtPayReference.Name = "txtPayReference"
        Me.txtPayReference.Size = New System.Drawing.Size(149, 21)
        Me.txtPayReference.TabIndex = 55
        '
        'dtpDateStarted
        '
        Me.dtpDateStarted.BackColor = System.Drawing.Color.Transparent
        Me.dtpDateStarted.Checked = True
        Me.dtpDateStarted.Location = New System.Drawing.Point(104, 8)
        Me.dtpDateStarted.Name = "dtpDateStarted"
        Me.dtpDateStarted.Size = New System.Drawing.Size(122, 28)
        Me.dtpDateStarted.TabIndex = 69
        Me.dtpDateStarted.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        '
        'dtpDateFinished
        '
        Me.dtpDateFinished.BackColor = System.Drawing.Color.Transparent
        Me.dtpDateFinished.Checked = True
        Me.dtpDateFinished.Location = New System.Drawing.Point(336, 8)
        Me.dtpDateFinished.Name = "dtpDateFinished"
        Me.dtpDateFinished.Size = New System.Drawing.Size(121, 28)
        Me.dtpDateFinished.TabIndex = 68
        Me.dtpDateFinished.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        '
        'txtTravelBase
        '
        Me.txtTravelBase.Location = New System.Drawing.Point(104, 119)
        Me.txtTravelBase.MaxLength = 30
        Me.txtTravelBase.Name = "txtTravelBase"
        Me.txtTravelBase.Size = New System.Drawing.Size(201, 21)
        Me.txtTravelBase.TabIndex = 56
        '
        'txtDfEENo
        '
        Me.txtDfEENo.Location = New System.Drawing.Point(104, 92)
        Me.txtDfEENo.MaxLength = 12
        Me.txtDfEENo.Name = "txtDfEENo"
        Me.txtDfEENo.Size = New System.Drawing.Size(149, 21)
        Me.txtDfEENo.TabIndex = 57
        '
        'txtNINumber
        '
        Me.txtNINumber.Location = New System.Drawing.Point(104, 65)
        Me.txtNINumber.MaxLength = 9
        Me.txtNINumber.Name = "txtNINumber"
        Me.txtNINumber.Size = New System.Drawing.Size(100, 21)
        Me.txtNINumber.TabIndex = 58
        '
        'lblNINumber
        '
        Appearance33.TextHAlignAsString = "Right"
        Me.lblNINumber.Appearance = Appearance33
        Me.lblNINumber.Location = New System.Drawing.Point(26, 65)
        Me.lblNINumber.Name = "lblNINumber"
        Me.lblNINumber.Size = New System.Drawing.Size(72, 17)
        Me.lblNINumber.TabIndex = 65
        Me.lblNINumber.Text = "NI Number:"
        '
        'lblDfEENo
        '
        Appearance46.TextHAlignAsString = "Right"
        Me.lblDfEENo.Appearance = Appearance46
        Me.lblDfEENo.Location = New System.Drawing.Point(26, 95)
        Me.lblDfEENo.Name = "lblDfEENo"
        Me.lblDfEENo.Size = New System.Drawing.Size(72, 23)
        Me.lblDfEENo.TabIndex = 64
        Me.lblDfEENo.Text = "DCSF No:"
        '
        'lblTravelBase
        '
        Appearance41.TextHAlignAsString = "Right"
        Me.lblTravelBase.Appearance = Appearance41
        Me.lblTravelBase.Location = New System.Drawing.Point(26, 119)
        Me.lblTravelBase.Name = "lblTravelBase"
        Me.lblTravelBase.Size = New System.Drawing.Size(72, 23)
        Me.lblTravelBase.TabIndex = 63
        Me.lblTravelBase.Text = "Travel Base:"
        '
        'lblPoliceCheckSubmit
        '
        Appearance44.TextHAlignAsString = "Right"
        Me.lblPoliceCheckSubmit.Appearance = Appearance44
        Me.lblPoliceCheckSubmit.Location = New System.Drawing.Point(674, 65)
        Me.lblPoliceCheckSubmit.Name = "lblPoliceCheckSubmit"
        Me.lblPoliceCheckSubmit.Size = New System.Drawing.Size(129, 19)
        Me.lblPoliceCheckSubmit.TabIndex = 59
        Me.lblPoliceCheckSubmit.Text = "CRB Check Submitted:"
        '
        'gbxPaycode
        '
        Me.gbxPaycode.Controls.Add(Me.lblTravelCode)
        Me.gbxPaycode.Controls.Add(Me.txtExpenseCode)
        Me.gbxPaycode.Controls.Add(Me.txtSickPayCode)
        Me.gbxPaycode.Controls.Add(Me.txtBackPayCode)
        Me.gbxPaycode.Controls.Add(Me.txtPayCode)
        Me.gbxPaycode.Controls.Add(Me.lblSickPayCode)
        Me.gbxPaycode.Controls.Add(Me.lblBackPayCode)
        Me.gbxPaycode.Controls.Add(Me.lblPayCode)
        Me.gbxPaycode.Location = New System.Drawing.Point(377, 92)
        Me.gbxPaycode.Name = "gbxPaycode"
        Me.gbxPaycode.Size = New System.Drawing.Size(199, 128)
        Me.gbxPaycode.TabIndex = 48
        Me.gbxPaycode.Text = "Pay Codes"
        '
        'lblTravelCode
        '
        Appearance48.TextHAlignAsString = "Right"
        Me.lblTravelCode.Appearance = Appearance48
        Me.lblTravelCode.Location = New System.Drawing.Point(11, 95)
        Me.lblTravelCode.Name = "lblTravelCode"
        Me.lblTravelCode.Size = New System.Drawing.Size(59, 23)
        Me.lblTravelCode.TabIndex = 0
        Me.lblTravelCode.Text = "Expenses:"
        '
        'txtExpenseCode
        '
        Me.txtExpenseCode.Location = New System.Drawing.Point(76, 96)
        Me.txtExpenseCode.MaxLength = 10
        Me.txtExpenseCode.Name = "txtExpenseCode"
        Me.txtExpenseCode.Size = New System.Drawing.Size(100, 21)
        Me.txtExpenseCode.TabIndex = 1
        '
        'txtSickPayCode
        '
        Me.txtSickPayCode.Location = New System.Drawing.Point(76, 71)
        Me.txtSickPayCode.MaxLength = 10
        Me.txtSickPayCode.Name = "txtSickPayCode"
        Me.txtSickPayCode.Size = New System.Drawing.Size(100, 21)
        Me.txtSickPayCode.TabIndex = 2
        '
        'txtBackPayCode
        '
        Me.txtBackPayCode.Location = New System.Drawing.Point(76, 44)
        Me.txtBackPayCode.MaxLength = 10
        Me.txtBackPayCode.Name = "txtBackPayCode"
        Me.txtBackPayCode.Size = New System.Drawing.Size(100, 21)
        Me.txtBackPayCode.TabIndex = 3
        '
        'txtPayCode
        '
        Me.txtPayCode.Location = New System.Drawing.Point(76, 19)
        Me.txtPayCode.MaxLength = 10
        Me.txtPayCode.Name = "txtPayCode"
        Me.txtPayCode.Size = New System.Drawing.Size(100, 21)
        Me.txtPayCode.TabIndex = 4
        '
        'lblSickPayCode
        '
        Appearance40.TextHAlignAsString = "Right"
        Me.lblSickPayCode.Appearance = Appearance40
        Me.lblSickPayCode.Location = New System.Drawing.Point(11, 71)
        Me.lblSickPayCode.Name = "lblSickPayCode"
        Me.lblSickPayCode.Size = New System.Drawing.Size(59, 23)
        Me.lblSickPayCode.TabIndex = 5
        Me.lblSickPayCode.Text = "Sick Pay:"
        '
        'lblBackPayCode
        '
        Appearance43.TextHAlignAsString = "Right"
        Me.lblBackPayCode.Appearance = Appearance43
        Me.lblBackPayCode.Location = New System.Drawing.Point(6, 43)
        Me.lblBackPayCode.Name = "lblBackPayCode"
        Me.lblBackPayCode.Size = New System.Drawing.Size(62, 23)
        Me.lblBackPayCode.TabIndex = 6
        Me.lblBackPayCode.Text = "Back Pay:"
        '
        'lblPayCode
        '
        Appearance39.TextHAlignAsString = "Right"
        Me.lblPayCode.Appearance = Appearance39
        Me.lblPayCode.Location = New System.Drawing.Point(6, 19)
        Me.lblPayCode.Name = "lblPayCode"
        Me.lblPayCode.Size = New System.Drawing.Size(62, 23)
        Me.lblPayCode.TabIndex = 7
        Me.lblPayCode.Text = "Std Pay:"
        '
        'lblDOB
        '
        Appearance37.TextHAlignAsString = "Right"
        Me.lblDOB.Appearance = Appearance37
        Me.lblDOB.Location = New System.Drawing.Point(733, 19)
        Me.lblDOB.Name = "lblDOB"
        Me.lblDOB.Size = New System.Drawing.Size(70, 23)
        Me.lblDOB.TabIndex = 60
        Me.lblDOB.Text = "Date of Birth:"
        '
        'lblPayReference
        '
        Appearance42.TextHAlignAsString = "Right"
        Me.lblPayReference.Appearance = Appearance42
        Me.lblPayReference.Location = New System.Drawing.Point(16, 38)
        Me.lblPayReference.Name = "lblPayReference"
        Me.lblPayReference.Size = New System.Drawing.Size(82, 23)
        Me.lblPayReference.TabIndex = 62
        Me.lblPayReference.Text = "Pay Reference:"
        '
        'lblDateFinished
        '
        Me.lblDateFinished.Location = New System.Drawing.Point(259, 15)
        Me.lblDateFinished.Name = "lblDateFinished"
        Me.lblDateFinished.Size = New System.Drawing.Size(81, 17)
        Me.lblDateFinished.TabIndex = 61
        Me.lblDateFinished.Text = "Date Finished:"
        '
        'bsTeacherFTE
        '
        Me.bsTeacherFTE.DataSource = GetType(Tortenix.DataObject.Models.tblTeacherFTE)
        '
        'TortenixPayDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtBankAccountName)
        Me.Controls.Add(Me.txtBankAccountSortCode)
        Me.Controls.Add(Me.txtBankAccountNo)
        Me.Controls.Add(Me.lblBankAccountName)
        Me.Controls.Add(Me.lblBankAccountSortCode)
        Me.Controls.Add(Me.lblBankAccountNo)
        Me.Controls.Add(Me.txtPoliceCheckRef)
        Me.Controls.Add(Me.lblDateStarted)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.gbxEmploymentStatus)
        Me.Controls.Add(Me.dtpDOB)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpPoliceCheckSubmitted)
        Me.Controls.Add(Me.chkQualifiedTeacher)
        Me.Controls.Add(Me.dtpPoliceCheck)
        Me.Controls.Add(Me.txtPayReference)
        Me.Controls.Add(Me.dtpDateStarted)
        Me.Controls.Add(Me.dtpDateFinished)
        Me.Controls.Add(Me.txtTravelBase)
        Me.Controls.Add(Me.txtDfEENo)
        Me.Controls.Add(Me.txtNINumber)
        Me.Controls.Add(Me.lblNINumber)
        Me.Controls.Add(Me.lblDfEENo)
        Me.Controls.Add(Me.lblTravelBase)
        Me.Controls.Add(Me.lblPoliceCheckSubmit)
        Me.Controls.Add(Me.gbxPaycode)
        Me.Controls.Add(Me.lblDOB)
        Me.Controls.Add(Me.lblPayReference)
        Me.Controls.Add(Me.lblDateFinished)
        Me.Name = "TortenixPayDetails"
        Me.Size = New System.Drawing.Size(967, 438)
        CType(Me.txtBankAccountName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankAccountSortCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPoliceCheckRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxEmploymentStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxEmploymentStatus.ResumeLayout(False)
        CType(Me.optEmploymentStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContractFTE.ResumeLayout(False)
        Me.pnlContractFTE.PerformLayout()
        CType(Me.dtpFTEDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxContract, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFTE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQualifiedTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayReference, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTravelBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDfEENo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNINumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPaycode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPaycode.ResumeLayout(False)
        Me.gbxPaycode.PerformLayout()
        CType(Me.txtExpenseCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSickPayCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBackPayCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTeacherFTE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBankAccountName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBankAccountSortCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBankAccountNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblBankAccountName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBankAccountSortCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBankAccountNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPoliceCheckRef As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblDateStarted As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxEmploymentStatus As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optEmploymentStatus As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents pnlContractFTE As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFTEDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cbxContract As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgFTE As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnNewFTE As System.Windows.Forms.Button
    Friend WithEvents dtpDOB As Tortenix.Dashboard.TortenixDatePicker
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpPoliceCheckSubmitted As Tortenix.Dashboard.TortenixDatePicker
    Friend WithEvents chkQualifiedTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpPoliceCheck As Tortenix.Dashboard.TortenixDatePicker
    Friend WithEvents txtPayReference As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dtpDateStarted As Tortenix.Dashboard.TortenixDatePicker
    Friend WithEvents dtpDateFinished As Tortenix.Dashboard.TortenixDatePicker
    Friend WithEvents txtTravelBase As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtDfEENo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtNINumber As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblNINumber As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDfEENo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTravelBase As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPoliceCheckSubmit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxPaycode As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblTravelCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtExpenseCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSickPayCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBackPayCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblSickPayCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBackPayCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPayCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDOB As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPayReference As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDateFinished As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents bsTeacherFTE As System.Windows.Forms.BindingSource

End Class
