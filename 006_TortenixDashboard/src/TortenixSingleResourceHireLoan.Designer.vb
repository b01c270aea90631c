<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixSingleResourceHireLoan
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoResourceHireLoan", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsHire")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireType", -1, 31385623)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HirerName")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherName")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilName")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DateSignedHireAgreement")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DatePrintHireAgreement")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DateHireAgreementEnds")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireNotes")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceHireLoanRequirements")
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ResourceHireLoanRequirements", 0)
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireID")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceHireLoanRequirement")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRateID")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Quantity")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceType")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceHireLoanAssignments")
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ResourceHireLoanAssignments", 1)
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceID")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RefID")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SerialNo")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceTypeDsc")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Provided")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Returned")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReturnDue")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(31385623)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim RibbonTab5 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Resource")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("NewHire")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PupilHire")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolHire")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolHireForPupil")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("NewLoan")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PupilLoan")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolLoan")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolLoanForPupil")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CentreLoan")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GroupLoan")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TeacherLoan")
        Dim RibbonGroup9 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("NewPupilHire")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PupilHire")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolHireForPupil")
        Dim RibbonGroup10 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("NewPupilLoan")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PupilLoan")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolLoanForPupil")
        Dim RibbonGroup6 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("NewSchoolHire")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolHire")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolHireForPupil")
        Dim RibbonGroup8 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("NewSchoolLoan")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolLoan")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolLoanForPupil")
        Dim RibbonGroup5 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("NewCentreLoan")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CentreLoan")
        Dim RibbonGroup7 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("NewGroupLoan")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GroupLoan")
        Dim RibbonGroup11 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("NewTeacherLoan")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TeacherLoan")
        Dim RibbonGroup12 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("NewDebtorHire")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PupilHire")
        Dim RibbonGroup13 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("View")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("History")
        Dim RibbonGroup14 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Selected")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Edit")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PupilHire")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PupilLoan")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolHire")
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolHireForPupil")
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolLoan")
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SchoolLoanForPupil")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CentreLoan")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GroupLoan")
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TeacherLoan")
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove")
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("History")
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Edit")
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxResourceType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.TortenixExams_Fill_Panel = New System.Windows.Forms.Panel
        Me.dgResourceHireLoan = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.bsResourceHireLoan = New System.Windows.Forms.BindingSource(Me.components)
        Me._TortenixExam_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.tbResourceHireLoan = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixExam_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._TortenixExam_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._TortenixExam_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TortenixExams_Fill_Panel.SuspendLayout()
        CType(Me.dgResourceHireLoan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsResourceHireLoan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbResourceHireLoan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxActivityRate
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityRate.DisplayLayout.Appearance = Appearance5
        Me.cbxActivityRate.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityRate.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.GroupByBox.Appearance = Appearance6
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance7
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance8.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance8.BackColor2 = System.Drawing.SystemColors.Control
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.PromptAppearance = Appearance8
        Me.cbxActivityRate.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityRate.DisplayLayout.MaxRowScrollRegions = 1
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveCellAppearance = Appearance9
        Appearance10.BackColor = System.Drawing.SystemColors.Highlight
        Appearance10.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveRowAppearance = Appearance10
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.CardAreaAppearance = Appearance11
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Appearance12.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityRate.DisplayLayout.Override.CellAppearance = Appearance12
        Me.cbxActivityRate.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityRate.DisplayLayout.Override.CellPadding = 0
        Appearance13.BackColor = System.Drawing.SystemColors.Control
        Appearance13.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance13.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance13.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.GroupByRowAppearance = Appearance13
        Appearance14.TextHAlignAsString = "Left"
        Me.cbxActivityRate.DisplayLayout.Override.HeaderAppearance = Appearance14
        Me.cbxActivityRate.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityRate.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityRate.DisplayLayout.Override.RowAppearance = Appearance15
        Me.cbxActivityRate.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityRate.DisplayLayout.Override.TemplateAddRowAppearance = Appearance16
        Me.cbxActivityRate.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityRate.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityRate.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityRate.Location = New System.Drawing.Point(522, 196)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(100, 22)
        Me.cbxActivityRate.TabIndex = 1
        Me.cbxActivityRate.Visible = False
        '
        'cbxResourceType
        '
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxResourceType.DisplayLayout.Appearance = Appearance17
        Me.cbxResourceType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxResourceType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance18.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceType.DisplayLayout.GroupByBox.Appearance = Appearance18
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance19
        Me.cbxResourceType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance20.BackColor2 = System.Drawing.SystemColors.Control
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance20.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceType.DisplayLayout.GroupByBox.PromptAppearance = Appearance20
        Me.cbxResourceType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxResourceType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxResourceType.DisplayLayout.Override.ActiveCellAppearance = Appearance21
        Appearance22.BackColor = System.Drawing.SystemColors.Highlight
        Appearance22.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxResourceType.DisplayLayout.Override.ActiveRowAppearance = Appearance22
        Me.cbxResourceType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxResourceType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Me.cbxResourceType.DisplayLayout.Override.CardAreaAppearance = Appearance23
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Appearance24.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxResourceType.DisplayLayout.Override.CellAppearance = Appearance24
        Me.cbxResourceType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxResourceType.DisplayLayout.Override.CellPadding = 0
        Appearance25.BackColor = System.Drawing.SystemColors.Control
        Appearance25.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance25.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance25.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceType.DisplayLayout.Override.GroupByRowAppearance = Appearance25
        Appearance26.TextHAlignAsString = "Left"
        Me.cbxResourceType.DisplayLayout.Override.HeaderAppearance = Appearance26
        Me.cbxResourceType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxResourceType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.Color.Silver
        Me.cbxResourceType.DisplayLayout.Override.RowAppearance = Appearance27
        Me.cbxResourceType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxResourceType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance28
        Me.cbxResourceType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxResourceType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxResourceType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxResourceType.Location = New System.Drawing.Point(469, 177)
        Me.cbxResourceType.Name = "cbxResourceType"
        Me.cbxResourceType.Size = New System.Drawing.Size(100, 22)
        Me.cbxResourceType.TabIndex = 2
        Me.cbxResourceType.Visible = False
        '
        'TortenixExams_Fill_Panel
        '
        Me.TortenixExams_Fill_Panel.Controls.Add(Me.cbxResourceType)
        Me.TortenixExams_Fill_Panel.Controls.Add(Me.cbxActivityRate)
        Me.TortenixExams_Fill_Panel.Controls.Add(Me.dgResourceHireLoan)
        Me.TortenixExams_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixExams_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixExams_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.TortenixExams_Fill_Panel.Name = "TortenixExams_Fill_Panel"
        Me.TortenixExams_Fill_Panel.Size = New System.Drawing.Size(1038, 376)
        Me.TortenixExams_Fill_Panel.TabIndex = 0
        '
        'dgResourceHireLoan
        '
        Me.dgResourceHireLoan.DataSource = Me.bsResourceHireLoan
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgResourceHireLoan.DisplayLayout.Appearance = Appearance29
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn1.Header.VisiblePosition = 9
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "Is Hire"
        UltraGridColumn2.Header.VisiblePosition = 4
        UltraGridColumn3.Header.Caption = "Hire Type"
        UltraGridColumn3.Header.VisiblePosition = 3
        UltraGridColumn4.Header.Caption = "Hirer"
        UltraGridColumn4.Header.VisiblePosition = 1
        UltraGridColumn5.Header.Caption = "Teacher"
        UltraGridColumn5.Header.VisiblePosition = 2
        UltraGridColumn6.Header.Caption = "Pupil"
        UltraGridColumn6.Header.VisiblePosition = 0
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn7.Header.Caption = "Agreement Signed"
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Width = 113
        UltraGridColumn8.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn8.Header.Caption = "Agreement Printed"
        UltraGridColumn8.Header.VisiblePosition = 5
        UltraGridColumn9.Header.Caption = "Agreement Ends"
        UltraGridColumn9.Header.VisiblePosition = 7
        UltraGridColumn9.Width = 122
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn10.Header.Caption = "Notes"
        UltraGridColumn10.Header.VisiblePosition = 8
        UltraGridColumn11.Header.VisiblePosition = 10
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11})
        UltraGridColumn12.Header.VisiblePosition = 0
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 1
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.EditorComponent = Me.cbxActivityRate
        UltraGridColumn14.Header.Caption = "Charge"
        UltraGridColumn14.Header.VisiblePosition = 3
        UltraGridColumn14.Width = 146
        UltraGridColumn15.Header.VisiblePosition = 4
        UltraGridColumn16.EditorComponent = Me.cbxResourceType
        UltraGridColumn16.Header.VisiblePosition = 2
        UltraGridColumn16.Width = 134
        UltraGridColumn17.Header.VisiblePosition = 5
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17})
        UltraGridColumn18.Header.VisiblePosition = 0
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.Caption = "Ref ID"
        UltraGridColumn19.Header.VisiblePosition = 1
        UltraGridColumn20.Header.Caption = "Serial No"
        UltraGridColumn20.Header.VisiblePosition = 2
        UltraGridColumn21.Header.Caption = "Resource Type"
        UltraGridColumn21.Header.VisiblePosition = 3
        UltraGridColumn22.Header.VisiblePosition = 4
        UltraGridColumn23.Header.VisiblePosition = 5
        UltraGridColumn24.Header.Caption = "Return Due"
        UltraGridColumn24.Header.VisiblePosition = 6
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24})
        Me.dgResourceHireLoan.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgResourceHireLoan.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgResourceHireLoan.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgResourceHireLoan.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgResourceHireLoan.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance30.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance30.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceHireLoan.DisplayLayout.GroupByBox.Appearance = Appearance30
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceHireLoan.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance31
        Me.dgResourceHireLoan.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance32.BackColor2 = System.Drawing.SystemColors.Control
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance32.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceHireLoan.DisplayLayout.GroupByBox.PromptAppearance = Appearance32
        Me.dgResourceHireLoan.DisplayLayout.MaxBandDepth = 3
        Me.dgResourceHireLoan.DisplayLayout.MaxColScrollRegions = 1
        Me.dgResourceHireLoan.DisplayLayout.MaxRowScrollRegions = 1
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResourceHireLoan.DisplayLayout.Override.ActiveCellAppearance = Appearance33
        Appearance34.BackColor = System.Drawing.SystemColors.Highlight
        Appearance34.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgResourceHireLoan.DisplayLayout.Override.ActiveRowAppearance = Appearance34
        Me.dgResourceHireLoan.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        Me.dgResourceHireLoan.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgResourceHireLoan.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgResourceHireLoan.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Me.dgResourceHireLoan.DisplayLayout.Override.CardAreaAppearance = Appearance35
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Appearance36.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgResourceHireLoan.DisplayLayout.Override.CellAppearance = Appearance36
        Me.dgResourceHireLoan.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgResourceHireLoan.DisplayLayout.Override.CellPadding = 0
        Appearance37.BackColor = System.Drawing.SystemColors.Control
        Appearance37.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance37.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance37.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceHireLoan.DisplayLayout.Override.GroupByRowAppearance = Appearance37
        Appearance38.TextHAlignAsString = "Left"
        Me.dgResourceHireLoan.DisplayLayout.Override.HeaderAppearance = Appearance38
        Me.dgResourceHireLoan.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgResourceHireLoan.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.Color.Silver
        Me.dgResourceHireLoan.DisplayLayout.Override.RowAppearance = Appearance39
        Me.dgResourceHireLoan.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgResourceHireLoan.DisplayLayout.Override.TemplateAddRowAppearance = Appearance40
        Me.dgResourceHireLoan.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgResourceHireLoan.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ValueList1.Key = "vlHireType"
        ValueListItem1.DataValue = "P"
        ValueListItem1.DisplayText = "Pupil Hire/Loan"
        ValueListItem2.DataValue = "X"
        ValueListItem2.DisplayText = "School Hire/Loan For Pupil"
        ValueListItem3.DataValue = "S"
        ValueListItem3.DisplayText = "School Hire/Loan"
        ValueListItem4.DataValue = "T"
        ValueListItem4.DisplayText = "Teacher Loan"
        ValueListItem5.DataValue = "C"
        ValueListItem5.DisplayText = "Centre Loan"
        ValueListItem6.DataValue = "G"
        ValueListItem6.DisplayText = "Group Loan"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.dgResourceHireLoan.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1})
        Me.dgResourceHireLoan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgResourceHireLoan.Location = New System.Drawing.Point(0, 0)
        Me.dgResourceHireLoan.Name = "dgResourceHireLoan"
        Me.dgResourceHireLoan.Size = New System.Drawing.Size(1038, 376)
        Me.dgResourceHireLoan.TabIndex = 0
        '
        'bsResourceHireLoan
        '
        Me.bsResourceHireLoan.DataSource = GetType(Tortenix.DataObject.dtoResourceHireLoan)
        '
        '_TortenixExam_Toolbars_Dock_Area_Left
        '
        Me._TortenixExam_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExam_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixExam_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixExam_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExam_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixExam_Toolbars_Dock_Area_Left.Name = "_TortenixExam_Toolbars_Dock_Area_Left"
        Me._TortenixExam_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 376)
        Me._TortenixExam_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbResourceHireLoan
        '
        'tbResourceHireLoan
        '
        Me.tbResourceHireLoan.DesignerFlags = 1
        Me.tbResourceHireLoan.DockWithinContainer = Me
        Me.tbResourceHireLoan.Office2007UICompatibility = False
        RibbonTab5.Caption = "Hire / Loan"
        RibbonGroup3.Caption = "New Hire"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3})
        RibbonGroup4.Caption = "New Loan"
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9})
        RibbonGroup9.Caption = "New Pupil Hire"
        ButtonTool10.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup9.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool11})
        RibbonGroup10.Caption = "New Pupil Loan"
        ButtonTool12.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool13.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool12, ButtonTool13})
        RibbonGroup6.Caption = "New School Hire"
        ButtonTool14.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool15.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool14, ButtonTool15})
        RibbonGroup8.Caption = "New School Loan"
        ButtonTool16.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool17.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup8.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool16, ButtonTool17})
        RibbonGroup5.Caption = "New Centre Loan"
        ButtonTool18.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool18})
        RibbonGroup7.Caption = "New Group Loan"
        ButtonTool19.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup7.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool19})
        RibbonGroup11.Caption = "New Teacher Loan"
        ButtonTool20.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool20})
        RibbonGroup12.Caption = "New Pupil Hire"
        ButtonTool21.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool21})
        RibbonGroup13.Caption = "View"
        ButtonTool22.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool22})
        RibbonGroup14.Caption = "Selected Hire / Loan"
        ButtonTool23.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool24.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool23, ButtonTool24})
        RibbonTab5.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup3, RibbonGroup4, RibbonGroup9, RibbonGroup10, RibbonGroup6, RibbonGroup8, RibbonGroup5, RibbonGroup7, RibbonGroup11, RibbonGroup12, RibbonGroup13, RibbonGroup14})
        Me.tbResourceHireLoan.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab5})
        Me.tbResourceHireLoan.Ribbon.Visible = True
        Me.tbResourceHireLoan.ShowFullMenusDelay = 500
        Appearance41.Image = My.Resources.Resources.AddPupil32
        ButtonTool25.SharedPropsInternal.AppearancesLarge.Appearance = Appearance41
        Appearance42.Image = My.Resources.Resources.Pupil16
        ButtonTool25.SharedPropsInternal.AppearancesSmall.Appearance = Appearance42
        ButtonTool25.SharedPropsInternal.Caption = "New Pupil Hire"
        Appearance43.Image = My.Resources.Resources.AddPupil32
        ButtonTool26.SharedPropsInternal.AppearancesLarge.Appearance = Appearance43
        Appearance44.Image = My.Resources.Resources.Pupil16
        ButtonTool26.SharedPropsInternal.AppearancesSmall.Appearance = Appearance44
        ButtonTool26.SharedPropsInternal.Caption = "New Pupil Loan"
        Appearance45.Image = My.Resources.Resources.NewSchoolActivityPlan32
        ButtonTool27.SharedPropsInternal.AppearancesLarge.Appearance = Appearance45
        Appearance46.Image = My.Resources.Resources.School16
        ButtonTool27.SharedPropsInternal.AppearancesSmall.Appearance = Appearance46
        ButtonTool27.SharedPropsInternal.Caption = "New School Hire"
        Appearance47.Image = My.Resources.Resources.NewSchoolPupilHire32
        ButtonTool28.SharedPropsInternal.AppearancesLarge.Appearance = Appearance47
        Appearance48.Image = My.Resources.Resources.School16
        ButtonTool28.SharedPropsInternal.AppearancesSmall.Appearance = Appearance48
        ButtonTool28.SharedPropsInternal.Caption = "New School Hire For Pupil"
        Appearance49.Image = My.Resources.Resources.NewSchoolActivityPlan32
        ButtonTool29.SharedPropsInternal.AppearancesLarge.Appearance = Appearance49
        Appearance50.Image = My.Resources.Resources.School16
        ButtonTool29.SharedPropsInternal.AppearancesSmall.Appearance = Appearance50
        ButtonTool29.SharedPropsInternal.Caption = "New School Loan"
        Appearance51.Image = My.Resources.Resources.NewSchoolPupilHire32
        ButtonTool30.SharedPropsInternal.AppearancesLarge.Appearance = Appearance51
        Appearance52.Image = My.Resources.Resources.School16
        ButtonTool30.SharedPropsInternal.AppearancesSmall.Appearance = Appearance52
        ButtonTool30.SharedPropsInternal.Caption = "New School Loan For Pupil"
        Appearance53.Image = My.Resources.Resources.NewMusicCentreActivity32
        ButtonTool31.SharedPropsInternal.AppearancesLarge.Appearance = Appearance53
        Appearance54.Image = My.Resources.Resources.Centre16
        ButtonTool31.SharedPropsInternal.AppearancesSmall.Appearance = Appearance54
        ButtonTool31.SharedPropsInternal.Caption = "New Centre Loan"
        Appearance55.Image = My.Resources.Resources.Group32
        ButtonTool32.SharedPropsInternal.AppearancesLarge.Appearance = Appearance55
        Appearance56.Image = My.Resources.Resources.Group16
        ButtonTool32.SharedPropsInternal.AppearancesSmall.Appearance = Appearance56
        ButtonTool32.SharedPropsInternal.Caption = "New Group Loan"
        Appearance57.Image = My.Resources.Resources.AddTeacher32
        ButtonTool33.SharedPropsInternal.AppearancesLarge.Appearance = Appearance57
        Appearance58.Image = My.Resources.Resources.Teacher16
        ButtonTool33.SharedPropsInternal.AppearancesSmall.Appearance = Appearance58
        ButtonTool33.SharedPropsInternal.Caption = "New Teacher Loan"
        Appearance59.Image = My.Resources.Resources.Delete32
        ButtonTool34.SharedPropsInternal.AppearancesLarge.Appearance = Appearance59
        Appearance60.Image = My.Resources.Resources.Delete16
        ButtonTool34.SharedPropsInternal.AppearancesSmall.Appearance = Appearance60
        ButtonTool34.SharedPropsInternal.Caption = "Remove"
        Appearance61.Image = My.Resources.Resources.AuditLog32
        ButtonTool35.SharedPropsInternal.AppearancesLarge.Appearance = Appearance61
        Appearance62.Image = My.Resources.Resources.AuditLog16
        ButtonTool35.SharedPropsInternal.AppearancesSmall.Appearance = Appearance62
        ButtonTool35.SharedPropsInternal.Caption = "Show Inactive"
        Appearance63.Image = My.Resources.Resources.Edit32
        ButtonTool36.SharedPropsInternal.AppearancesLarge.Appearance = Appearance63
        Appearance64.Image = My.Resources.Resources.Edit16
        ButtonTool36.SharedPropsInternal.AppearancesSmall.Appearance = Appearance64
        ButtonTool36.SharedPropsInternal.Caption = "Edit"
        Me.tbResourceHireLoan.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32, ButtonTool33, ButtonTool34, ButtonTool35, ButtonTool36})
        '
        '_TortenixExam_Toolbars_Dock_Area_Right
        '
        Me._TortenixExam_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExam_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixExam_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixExam_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExam_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1038, 162)
        Me._TortenixExam_Toolbars_Dock_Area_Right.Name = "_TortenixExam_Toolbars_Dock_Area_Right"
        Me._TortenixExam_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 376)
        Me._TortenixExam_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbResourceHireLoan
        '
        '_TortenixExam_Toolbars_Dock_Area_Top
        '
        Me._TortenixExam_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExam_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixExam_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixExam_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExam_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixExam_Toolbars_Dock_Area_Top.Name = "_TortenixExam_Toolbars_Dock_Area_Top"
        Me._TortenixExam_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1038, 162)
        Me._TortenixExam_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbResourceHireLoan
        '
        '_TortenixExam_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixExam_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExam_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixExam_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixExam_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExam_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 538)
        Me._TortenixExam_Toolbars_Dock_Area_Bottom.Name = "_TortenixExam_Toolbars_Dock_Area_Bottom"
        Me._TortenixExam_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1038, 0)
        Me._TortenixExam_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbResourceHireLoan
        '
        'TortenixResourceHireLoan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TortenixExams_Fill_Panel)
        Me.Controls.Add(Me._TortenixExam_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixExam_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixExam_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixExam_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixResourceHireLoan"
        Me.Size = New System.Drawing.Size(1038, 538)
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TortenixExams_Fill_Panel.ResumeLayout(False)
        Me.TortenixExams_Fill_Panel.PerformLayout()
        CType(Me.dgResourceHireLoan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsResourceHireLoan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbResourceHireLoan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TortenixExams_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents dgResourceHireLoan As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsResourceHireLoan As System.Windows.Forms.BindingSource
    Friend WithEvents tbResourceHireLoan As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TortenixExam_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixExam_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixExam_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixExam_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxResourceType As Infragistics.Win.UltraWinGrid.UltraCombo

End Class
