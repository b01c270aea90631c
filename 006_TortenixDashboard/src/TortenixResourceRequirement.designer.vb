Partial Class TortenixResourceRequirement
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblResourceHireLoanAssignments", -1)
        Dim HirerName1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HirerName")
        Dim PupilName1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilName")
        Dim HireType1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireType")
        Dim SerialNo1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SerialNo")
        Dim RefID1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RefID")
        Dim ResourceTypeDsc1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceTypeDsc")
        Dim ResourceHireLoanAssignment1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceHireLoanAssignment")
        Dim ResourceID1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceID")
        Dim ResourceHireLoanRequirement1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceHireLoanRequirement")
        Dim ReplacementFor1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReplacementFor")
        Dim DateProvided1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DateProvided")
        Dim DateReturned1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DateReturned")
        Dim DateReturnDue1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DateReturnDue")
        Dim Notes1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim tblResourceHireLoanRequirement1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoanRequirement")
        Dim tblResourceHireLoanAssignment11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoanAssignment1")
        Dim tblResourceHireLoanAssignment21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoanAssignment2")
        Dim tblResource1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResource")
        Dim ChangeTracker1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim IsReplacement1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsReplacement", 0)
        Dim IsSelected1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsSelected", 1)
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblResourceHireLoanBillingPeriods", -1)
        Dim CalculatedQuantity1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CalculatedQuantity")
        Dim ResourceHireLoanBillingPeriod1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceHireLoanBillingPeriod")
        Dim ResourceHireLoanRequirement2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceHireLoanRequirement")
        Dim BillingPeriod1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriod")
        Dim Remission1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim PayerRemission1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemission")
        Dim HireCost1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireCost")
        Dim RemissionAmt1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt")
        Dim PayerRemissionAmt1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionAmt")
        Dim SiblingDiscountAmt1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingDiscountAmt")
        Dim GoodsValue1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim VATValue1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim Status1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim CalculationDsc1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CalculationDsc")
        Dim BillingNarrative1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingNarrative")
        Dim InvoiceTransID1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim Funding1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Funding")
        Dim tblBillingPeriod1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingPeriod")
        Dim tblDLInvoice1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoice")
        Dim tblFunding1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim tblResourceHireLoanRequirement2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoanRequirement")
        Dim tblRemissionByRemission1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByRemission")
        Dim tblRemissionByPayerRemission1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByPayerRemission")
        Dim ChangeTracker2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim PeriodYear1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PeriodYear", 0, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, True)
        Dim PeriodNo1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PeriodNo", 1)
        Dim FromDate1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FromDate", 2, Nothing, 1, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblResourceHireLoanRequirement", -1)
        Dim ResourceHireLoanRequirement3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceHireLoanRequirement")
        Dim HireID1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireID")
        Dim ResourceType1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceType", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim ActivityRate1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim Quantity1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Quantity")
        Dim tblResourceHireLoan1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoan")
        Dim tblResourceHireLoanAssignments1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoanAssignments")
        Dim tblResourceHireLoanBillingPeriods1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoanBillingPeriods")
        Dim tblResourceType1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceType")
        Dim tblActivityRate1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim ChangeTracker3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim StatusIndicator1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StatusIndicator", 0)
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ribbon1")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("View")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ToggleBilling")
        Dim RibbonGroup5 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("MultipleResources")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddRequirement")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveRequirement")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AssignResources")
        Dim RibbonGroup6 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SelectedAssignments")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveResource")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetDateProvided")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetDateReturnDue")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetDateReturned")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetNotes")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AssignResources")
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveResource")
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ReplaceResource")
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddRequirement")
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveRequirement")
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetDateReturned")
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetDateReturnDue")
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetDateProvided")
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ToggleBilling")
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetNotes")
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxResourceType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dgResourceAssignment = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BSResourceRequirement = New System.Windows.Forms.BindingSource(Me.components)
        Me.dgResourceHireLoanBillingPeriod = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.SplitResourceRequirement = New System.Windows.Forms.SplitContainer()
        Me.dgResourceRequirement = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.splitBillingPeriods = New System.Windows.Forms.SplitContainer()
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgResourceAssignment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSResourceRequirement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgResourceHireLoanBillingPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitResourceRequirement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitResourceRequirement.Panel1.SuspendLayout()
        Me.SplitResourceRequirement.Panel2.SuspendLayout()
        Me.SplitResourceRequirement.SuspendLayout()
        CType(Me.dgResourceRequirement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitBillingPeriods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitBillingPeriods.Panel1.SuspendLayout()
        Me.splitBillingPeriods.Panel2.SuspendLayout()
        Me.splitBillingPeriods.SuspendLayout()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxRemission
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxRemission.DisplayLayout.Appearance = Appearance1
        Me.cbxRemission.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxRemission.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxRemission.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxRemission.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxRemission.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxRemission.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxRemission.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxRemission.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxRemission.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxRemission.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxRemission.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxRemission.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxRemission.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxRemission.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxRemission.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxRemission.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxRemission.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxRemission.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxRemission.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxRemission.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxRemission.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxRemission.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxRemission.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxRemission.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxRemission.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxRemission.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxRemission.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxRemission.Location = New System.Drawing.Point(296, 87)
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.Size = New System.Drawing.Size(100, 22)
        Me.cbxRemission.TabIndex = 2
        Me.cbxRemission.Visible = False
        '
        'cbxResourceType
        '
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxResourceType.DisplayLayout.Appearance = Appearance26
        Me.cbxResourceType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxResourceType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceType.DisplayLayout.GroupByBox.Appearance = Appearance27
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.cbxResourceType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceType.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.cbxResourceType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxResourceType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxResourceType.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxResourceType.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.cbxResourceType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxResourceType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.cbxResourceType.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxResourceType.DisplayLayout.Override.CellAppearance = Appearance33
        Me.cbxResourceType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxResourceType.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceType.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.cbxResourceType.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.cbxResourceType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxResourceType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.cbxResourceType.DisplayLayout.Override.RowAppearance = Appearance36
        Me.cbxResourceType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxResourceType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.cbxResourceType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxResourceType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxResourceType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxResourceType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxResourceType.Location = New System.Drawing.Point(98, 93)
        Me.cbxResourceType.Name = "cbxResourceType"
        Me.cbxResourceType.Size = New System.Drawing.Size(100, 22)
        Me.cbxResourceType.TabIndex = 1
        Me.cbxResourceType.Visible = False
        '
        'cbxActivityRate
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityRate.DisplayLayout.Appearance = Appearance13
        Me.cbxActivityRate.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityRate.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.cbxActivityRate.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityRate.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityRate.DisplayLayout.Override.CellAppearance = Appearance20
        Me.cbxActivityRate.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityRate.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.cbxActivityRate.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.cbxActivityRate.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityRate.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityRate.DisplayLayout.Override.RowAppearance = Appearance23
        Me.cbxActivityRate.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityRate.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.cbxActivityRate.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityRate.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityRate.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityRate.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxActivityRate.Location = New System.Drawing.Point(433, 113)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(100, 22)
        Me.cbxActivityRate.TabIndex = 2
        Me.cbxActivityRate.Visible = False
        '
        'dgResourceAssignment
        '
        Me.dgResourceAssignment.DataMember = "tblResourceHireLoanAssignments"
        Me.dgResourceAssignment.DataSource = Me.BSResourceRequirement
        Appearance38.BackColor = System.Drawing.Color.Transparent
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance38.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgResourceAssignment.DisplayLayout.Appearance = Appearance38
        Me.dgResourceAssignment.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        HirerName1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        HirerName1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        HirerName1.Header.VisiblePosition = 0
        HirerName1.Hidden = True
        PupilName1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        PupilName1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        PupilName1.Header.VisiblePosition = 2
        PupilName1.Hidden = True
        HireType1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        HireType1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        HireType1.Header.VisiblePosition = 3
        HireType1.Hidden = True
        SerialNo1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        SerialNo1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        SerialNo1.Header.Caption = "Serial No"
        SerialNo1.Header.VisiblePosition = 6
        RefID1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        RefID1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        RefID1.Header.Caption = "Ref ID"
        RefID1.Header.VisiblePosition = 7
        ResourceTypeDsc1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        ResourceTypeDsc1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ResourceTypeDsc1.Header.Caption = "Resource Type"
        ResourceTypeDsc1.Header.VisiblePosition = 5
        ResourceHireLoanAssignment1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        ResourceHireLoanAssignment1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ResourceHireLoanAssignment1.Header.VisiblePosition = 8
        ResourceHireLoanAssignment1.Hidden = True
        ResourceID1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        ResourceID1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ResourceID1.Header.VisiblePosition = 9
        ResourceID1.Hidden = True
        ResourceHireLoanRequirement1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        ResourceHireLoanRequirement1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ResourceHireLoanRequirement1.Header.VisiblePosition = 1
        ResourceHireLoanRequirement1.Hidden = True
        ReplacementFor1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        ReplacementFor1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ReplacementFor1.Header.VisiblePosition = 11
        ReplacementFor1.Hidden = True
        DateProvided1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        DateProvided1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        DateProvided1.Header.Caption = "Provided"
        DateProvided1.Header.VisiblePosition = 12
        DateReturned1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        DateReturned1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        DateReturned1.Header.Caption = "Returned"
        DateReturned1.Header.VisiblePosition = 13
        DateReturnDue1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        DateReturnDue1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        DateReturnDue1.Header.Caption = "Return Due"
        DateReturnDue1.Header.VisiblePosition = 14
        Notes1.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Notes1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Appearance49.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Edit16
        Notes1.CellButtonAppearance = Appearance49
        Notes1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Notes1.Header.VisiblePosition = 16
        Notes1.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        tblResourceHireLoanRequirement1.Header.VisiblePosition = 18
        tblResourceHireLoanRequirement1.Hidden = True
        tblResourceHireLoanAssignment11.Header.VisiblePosition = 20
        tblResourceHireLoanAssignment21.Header.VisiblePosition = 19
        tblResourceHireLoanAssignment21.Hidden = True
        tblResource1.Header.VisiblePosition = 17
        tblResource1.Hidden = True
        ChangeTracker1.Header.VisiblePosition = 10
        ChangeTracker1.Hidden = True
        IsReplacement1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        IsReplacement1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        IsReplacement1.DataType = GetType(Boolean)
        IsReplacement1.Header.Caption = "Is Replacement"
        IsReplacement1.Header.VisiblePosition = 15
        IsReplacement1.Hidden = True
        IsSelected1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        IsSelected1.DataType = GetType(Boolean)
        IsSelected1.Header.Caption = ""
        IsSelected1.Header.CheckBoxVisibility = Infragistics.Win.UltraWinGrid.HeaderCheckBoxVisibility.Always
        IsSelected1.Header.VisiblePosition = 4
        IsSelected1.Width = 39
        UltraGridBand1.Columns.AddRange(New Object() {HirerName1, PupilName1, HireType1, SerialNo1, RefID1, ResourceTypeDsc1, ResourceHireLoanAssignment1, ResourceID1, ResourceHireLoanRequirement1, ReplacementFor1, DateProvided1, DateReturned1, DateReturnDue1, Notes1, tblResourceHireLoanRequirement1, tblResourceHireLoanAssignment11, tblResourceHireLoanAssignment21, tblResource1, ChangeTracker1, IsReplacement1, IsSelected1})
        Me.dgResourceAssignment.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgResourceAssignment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance50.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceAssignment.DisplayLayout.GroupByBox.Appearance = Appearance50
        Appearance51.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceAssignment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance51
        Me.dgResourceAssignment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance52.BackColor2 = System.Drawing.SystemColors.Control
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceAssignment.DisplayLayout.GroupByBox.PromptAppearance = Appearance52
        Me.dgResourceAssignment.DisplayLayout.MaxBandDepth = 1
        Me.dgResourceAssignment.DisplayLayout.MaxColScrollRegions = 1
        Me.dgResourceAssignment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResourceAssignment.DisplayLayout.Override.ActiveCellAppearance = Appearance53
        Appearance54.BackColor = System.Drawing.SystemColors.Highlight
        Appearance54.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgResourceAssignment.DisplayLayout.Override.ActiveRowAppearance = Appearance54
        Me.dgResourceAssignment.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        Me.dgResourceAssignment.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.dgResourceAssignment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgResourceAssignment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Me.dgResourceAssignment.DisplayLayout.Override.CardAreaAppearance = Appearance55
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Appearance56.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgResourceAssignment.DisplayLayout.Override.CellAppearance = Appearance56
        Me.dgResourceAssignment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgResourceAssignment.DisplayLayout.Override.CellPadding = 0
        Appearance57.BackColor = System.Drawing.SystemColors.Control
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceAssignment.DisplayLayout.Override.GroupByRowAppearance = Appearance57
        Appearance58.TextHAlignAsString = "Left"
        Me.dgResourceAssignment.DisplayLayout.Override.HeaderAppearance = Appearance58
        Me.dgResourceAssignment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgResourceAssignment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Me.dgResourceAssignment.DisplayLayout.Override.RowAppearance = Appearance59
        Me.dgResourceAssignment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgResourceAssignment.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgResourceAssignment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance60
        Me.dgResourceAssignment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgResourceAssignment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgResourceAssignment.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgResourceAssignment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
        Me.dgResourceAssignment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgResourceAssignment.Location = New System.Drawing.Point(0, 0)
        Me.dgResourceAssignment.Name = "dgResourceAssignment"
        Me.dgResourceAssignment.Size = New System.Drawing.Size(686, 150)
        Me.dgResourceAssignment.TabIndex = 0
        Me.dgResourceAssignment.Text = "Requirement Assignments"
        '
        'BSResourceRequirement
        '
        Me.BSResourceRequirement.DataSource = GetType(Tortenix.DataObject.Models.tblResourceHireLoanRequirement)
        '
        'dgResourceHireLoanBillingPeriod
        '
        Me.dgResourceHireLoanBillingPeriod.DataMember = "tblResourceHireLoanBillingPeriods"
        Me.dgResourceHireLoanBillingPeriod.DataSource = Me.BSResourceRequirement
        Appearance61.BackColor = System.Drawing.Color.Transparent
        Appearance61.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Appearance = Appearance61
        CalculatedQuantity1.Header.VisiblePosition = 0
        ResourceHireLoanBillingPeriod1.Header.VisiblePosition = 1
        ResourceHireLoanBillingPeriod1.Hidden = True
        ResourceHireLoanRequirement2.Header.VisiblePosition = 2
        ResourceHireLoanRequirement2.Hidden = True
        BillingPeriod1.Header.Caption = "Billing Period"
        BillingPeriod1.Header.VisiblePosition = 5
        BillingPeriod1.Hidden = True
        BillingPeriod1.Width = 141
        Remission1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        Remission1.EditorComponent = Me.cbxRemission
        Remission1.Header.VisiblePosition = 6
        Remission1.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        Remission1.Width = 118
        PayerRemission1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        PayerRemission1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        PayerRemission1.EditorComponent = Me.cbxRemission
        PayerRemission1.Header.Caption = "Payer Remission"
        PayerRemission1.Header.VisiblePosition = 8
        HireCost1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        HireCost1.Format = "c"
        HireCost1.Header.Caption = "Cost"
        HireCost1.Header.VisiblePosition = 11
        RemissionAmt1.Format = "c"
        RemissionAmt1.Header.Caption = "Amount"
        RemissionAmt1.Header.VisiblePosition = 7
        PayerRemissionAmt1.Format = "c"
        PayerRemissionAmt1.Header.Caption = "Amount"
        PayerRemissionAmt1.Header.VisiblePosition = 9
        SiblingDiscountAmt1.Format = "c"
        SiblingDiscountAmt1.Header.Caption = "Sibling Discount"
        SiblingDiscountAmt1.Header.VisiblePosition = 10
        GoodsValue1.Format = "c"
        GoodsValue1.Header.Caption = "Goods"
        GoodsValue1.Header.VisiblePosition = 13
        VATValue1.Format = "c"
        VATValue1.Header.Caption = "VAT"
        VATValue1.Header.VisiblePosition = 14
        Status1.Header.VisiblePosition = 15
        Status1.Hidden = True
        CalculationDsc1.Header.VisiblePosition = 16
        CalculationDsc1.Hidden = True
        BillingNarrative1.Header.VisiblePosition = 17
        BillingNarrative1.Hidden = True
        InvoiceTransID1.Header.VisiblePosition = 19
        InvoiceTransID1.Hidden = True
        Funding1.Header.VisiblePosition = 20
        Funding1.Hidden = True
        tblBillingPeriod1.Header.VisiblePosition = 22
        tblBillingPeriod1.Hidden = True
        tblDLInvoice1.Header.VisiblePosition = 18
        tblDLInvoice1.Hidden = True
        tblFunding1.Header.VisiblePosition = 23
        tblFunding1.Hidden = True
        tblResourceHireLoanRequirement2.Header.VisiblePosition = 21
        tblResourceHireLoanRequirement2.Hidden = True
        tblRemissionByRemission1.Header.VisiblePosition = 24
        tblRemissionByRemission1.Hidden = True
        tblRemissionByPayerRemission1.Header.VisiblePosition = 25
        tblRemissionByPayerRemission1.Hidden = True
        ChangeTracker2.Header.VisiblePosition = 12
        ChangeTracker2.Hidden = True
        PeriodYear1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        PeriodYear1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        PeriodYear1.DataType = GetType(Integer)
        PeriodYear1.Header.Caption = "Period Year"
        PeriodYear1.Header.VisiblePosition = 3
        PeriodNo1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        PeriodNo1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        PeriodNo1.DataType = GetType(Integer)
        PeriodNo1.Header.Caption = "Period No"
        PeriodNo1.Header.VisiblePosition = 4
        FromDate1.DataType = GetType(Date)
        FromDate1.Header.VisiblePosition = 26
        FromDate1.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {CalculatedQuantity1, ResourceHireLoanBillingPeriod1, ResourceHireLoanRequirement2, BillingPeriod1, Remission1, PayerRemission1, HireCost1, RemissionAmt1, PayerRemissionAmt1, SiblingDiscountAmt1, GoodsValue1, VATValue1, Status1, CalculationDsc1, BillingNarrative1, InvoiceTransID1, Funding1, tblBillingPeriod1, tblDLInvoice1, tblFunding1, tblResourceHireLoanRequirement2, tblRemissionByRemission1, tblRemissionByPayerRemission1, ChangeTracker2, PeriodYear1, PeriodNo1, FromDate1})
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance62.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance62.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance62.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.GroupByBox.Appearance = Appearance62
        Appearance63.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance63
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.GroupByBox.Hidden = True
        Appearance64.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance64.BackColor2 = System.Drawing.SystemColors.Control
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance64.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.GroupByBox.PromptAppearance = Appearance64
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.MaxBandDepth = 1
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.MaxColScrollRegions = 1
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.MaxRowScrollRegions = 1
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.ActiveCellAppearance = Appearance65
        Appearance66.BackColor = System.Drawing.SystemColors.Highlight
        Appearance66.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.ActiveRowAppearance = Appearance66
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.CardAreaAppearance = Appearance67
        Appearance68.BorderColor = System.Drawing.Color.Silver
        Appearance68.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.CellAppearance = Appearance68
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.CellPadding = 0
        Appearance69.BackColor = System.Drawing.SystemColors.Control
        Appearance69.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance69.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance69.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance69.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.GroupByRowAppearance = Appearance69
        Appearance70.TextHAlignAsString = "Left"
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.HeaderAppearance = Appearance70
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BorderColor = System.Drawing.Color.Silver
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.RowAppearance = Appearance71
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance72.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.Override.TemplateAddRowAppearance = Appearance72
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgResourceHireLoanBillingPeriod.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgResourceHireLoanBillingPeriod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgResourceHireLoanBillingPeriod.Location = New System.Drawing.Point(0, 0)
        Me.dgResourceHireLoanBillingPeriod.Name = "dgResourceHireLoanBillingPeriod"
        Me.dgResourceHireLoanBillingPeriod.Size = New System.Drawing.Size(686, 201)
        Me.dgResourceHireLoanBillingPeriod.TabIndex = 1
        Me.dgResourceHireLoanBillingPeriod.Text = "Requirement Billing Periods"
        '
        'SplitResourceRequirement
        '
        Me.SplitResourceRequirement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitResourceRequirement.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitResourceRequirement.Location = New System.Drawing.Point(0, 162)
        Me.SplitResourceRequirement.Name = "SplitResourceRequirement"
        '
        'SplitResourceRequirement.Panel1
        '
        Me.SplitResourceRequirement.Panel1.Controls.Add(Me.cbxResourceType)
        Me.SplitResourceRequirement.Panel1.Controls.Add(Me.cbxActivityRate)
        Me.SplitResourceRequirement.Panel1.Controls.Add(Me.dgResourceRequirement)
        '
        'SplitResourceRequirement.Panel2
        '
        Me.SplitResourceRequirement.Panel2.Controls.Add(Me.splitBillingPeriods)
        Me.SplitResourceRequirement.Size = New System.Drawing.Size(985, 355)
        Me.SplitResourceRequirement.SplitterDistance = 295
        Me.SplitResourceRequirement.TabIndex = 4
        '
        'dgResourceRequirement
        '
        Me.dgResourceRequirement.DataSource = Me.BSResourceRequirement
        Appearance73.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgResourceRequirement.DisplayLayout.Appearance = Appearance73
        ResourceHireLoanRequirement3.Format = "###"
        ResourceHireLoanRequirement3.Header.VisiblePosition = 0
        ResourceHireLoanRequirement3.Hidden = True
        ResourceHireLoanRequirement3.MaskInput = "nnn"
        HireID1.Header.VisiblePosition = 1
        HireID1.Hidden = True
        ResourceType1.EditorComponent = Me.cbxResourceType
        ResourceType1.Header.Caption = "Resource Type"
        ResourceType1.Header.VisiblePosition = 3
        ResourceType1.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        ResourceType1.Width = 112
        ActivityRate1.EditorComponent = Me.cbxActivityRate
        ActivityRate1.Header.Caption = "Charge"
        ActivityRate1.Header.VisiblePosition = 4
        ActivityRate1.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        ActivityRate1.Width = 106
        Quantity1.Format = ""
        Quantity1.Header.Caption = "Qty"
        Quantity1.Header.VisiblePosition = 5
        Quantity1.MaskInput = "nnn"
        Quantity1.MaxValue = 999
        Quantity1.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.IntegerPositiveWithSpin
        Quantity1.Width = 54
        tblResourceHireLoan1.Header.VisiblePosition = 7
        tblResourceHireLoan1.Hidden = True
        tblResourceHireLoanAssignments1.Header.VisiblePosition = 10
        tblResourceHireLoanBillingPeriods1.Header.VisiblePosition = 11
        tblResourceType1.Header.VisiblePosition = 8
        tblResourceType1.Hidden = True
        tblActivityRate1.Header.VisiblePosition = 6
        tblActivityRate1.Hidden = True
        ChangeTracker3.Header.VisiblePosition = 9
        ChangeTracker3.Hidden = True
        StatusIndicator1.DataType = GetType(System.Drawing.Bitmap)
        StatusIndicator1.Header.Caption = ""
        StatusIndicator1.Header.VisiblePosition = 2
        StatusIndicator1.Width = 16
        UltraGridBand3.Columns.AddRange(New Object() {ResourceHireLoanRequirement3, HireID1, ResourceType1, ActivityRate1, Quantity1, tblResourceHireLoan1, tblResourceHireLoanAssignments1, tblResourceHireLoanBillingPeriods1, tblResourceType1, tblActivityRate1, ChangeTracker3, StatusIndicator1})
        Me.dgResourceRequirement.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgResourceRequirement.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance74.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance74.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance74.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceRequirement.DisplayLayout.GroupByBox.Appearance = Appearance74
        Appearance75.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceRequirement.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance75
        Me.dgResourceRequirement.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance76.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance76.BackColor2 = System.Drawing.SystemColors.Control
        Appearance76.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance76.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceRequirement.DisplayLayout.GroupByBox.PromptAppearance = Appearance76
        Me.dgResourceRequirement.DisplayLayout.MaxBandDepth = 1
        Me.dgResourceRequirement.DisplayLayout.MaxColScrollRegions = 1
        Me.dgResourceRequirement.DisplayLayout.MaxRowScrollRegions = 1
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResourceRequirement.DisplayLayout.Override.ActiveCellAppearance = Appearance77
        Appearance78.BackColor = System.Drawing.SystemColors.Highlight
        Appearance78.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgResourceRequirement.DisplayLayout.Override.ActiveRowAppearance = Appearance78
        Me.dgResourceRequirement.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        Me.dgResourceRequirement.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgResourceRequirement.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Me.dgResourceRequirement.DisplayLayout.Override.CardAreaAppearance = Appearance79
        Appearance80.BorderColor = System.Drawing.Color.Silver
        Appearance80.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgResourceRequirement.DisplayLayout.Override.CellAppearance = Appearance80
        Me.dgResourceRequirement.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgResourceRequirement.DisplayLayout.Override.CellPadding = 0
        Appearance81.BackColor = System.Drawing.SystemColors.Control
        Appearance81.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance81.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance81.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance81.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceRequirement.DisplayLayout.Override.GroupByRowAppearance = Appearance81
        Appearance82.TextHAlignAsString = "Left"
        Me.dgResourceRequirement.DisplayLayout.Override.HeaderAppearance = Appearance82
        Me.dgResourceRequirement.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgResourceRequirement.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Appearance83.BorderColor = System.Drawing.Color.Silver
        Me.dgResourceRequirement.DisplayLayout.Override.RowAppearance = Appearance83
        Me.dgResourceRequirement.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance84.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgResourceRequirement.DisplayLayout.Override.TemplateAddRowAppearance = Appearance84
        Me.dgResourceRequirement.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgResourceRequirement.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgResourceRequirement.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgResourceRequirement.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
        Me.dgResourceRequirement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgResourceRequirement.Location = New System.Drawing.Point(0, 0)
        Me.dgResourceRequirement.Name = "dgResourceRequirement"
        Me.dgResourceRequirement.Size = New System.Drawing.Size(295, 355)
        Me.dgResourceRequirement.TabIndex = 1
        Me.dgResourceRequirement.Text = "Requirements"
        '
        'splitBillingPeriods
        '
        Me.splitBillingPeriods.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitBillingPeriods.Location = New System.Drawing.Point(0, 0)
        Me.splitBillingPeriods.Name = "splitBillingPeriods"
        Me.splitBillingPeriods.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitBillingPeriods.Panel1
        '
        Me.splitBillingPeriods.Panel1.Controls.Add(Me.dgResourceAssignment)
        '
        'splitBillingPeriods.Panel2
        '
        Me.splitBillingPeriods.Panel2.Controls.Add(Me.cbxRemission)
        Me.splitBillingPeriods.Panel2.Controls.Add(Me.dgResourceHireLoanBillingPeriod)
        Me.splitBillingPeriods.Size = New System.Drawing.Size(686, 355)
        Me.splitBillingPeriods.SplitterDistance = 150
        Me.splitBillingPeriods.TabIndex = 2
        '
        '_TortenixResourceRequirement_Toolbars_Dock_Area_Left
        '
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Left.Name = "_TortenixResourceRequirement_Toolbars_Dock_Area_Left"
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 355)
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
        '
        'tbMain
        '
        Me.tbMain.DesignerFlags = 1
        Me.tbMain.DockWithinContainer = Me
        Me.tbMain.Office2007UICompatibility = False
        RibbonTab2.Caption = "Resources"
        RibbonGroup4.Caption = "View"
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3})
        RibbonGroup5.Caption = "Multiple Resources"
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5, ButtonTool6})
        RibbonGroup6.Caption = "Selected Assignments"
        ButtonTool7.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.IsFirstInGroup = True
        ButtonTool8.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool10.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11})
        RibbonTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup4, RibbonGroup5, RibbonGroup6})
        Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab2})
        Me.tbMain.Ribbon.Visible = True
        Me.tbMain.ShowFullMenusDelay = 500
        Appearance85.Image = Global.Tortenix.Dashboard.My.Resources.Resources.New32
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance85
        ButtonTool12.SharedPropsInternal.Caption = "Assign Resources"
        Appearance86.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        ButtonTool13.SharedPropsInternal.AppearancesLarge.Appearance = Appearance86
        ButtonTool13.SharedPropsInternal.Caption = "Remove Resources"
        Appearance87.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ExtractInstrument32
        ButtonTool14.SharedPropsInternal.AppearancesLarge.Appearance = Appearance87
        ButtonTool14.SharedPropsInternal.Caption = "Replace Resource"
        Appearance88.Image = Global.Tortenix.Dashboard.My.Resources.Resources.AddProvision32
        ButtonTool15.SharedPropsInternal.AppearancesLarge.Appearance = Appearance88
        ButtonTool15.SharedPropsInternal.Caption = "Add Requirement"
        Appearance89.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        ButtonTool16.SharedPropsInternal.AppearancesLarge.Appearance = Appearance89
        ButtonTool16.SharedPropsInternal.Caption = "Remove Requirement"
        Appearance90.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ClipboardCheck32
        ButtonTool17.SharedPropsInternal.AppearancesLarge.Appearance = Appearance90
        ButtonTool17.SharedPropsInternal.Caption = "Set Date Returned"
        Appearance91.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ClipboardCheck32
        ButtonTool18.SharedPropsInternal.AppearancesLarge.Appearance = Appearance91
        ButtonTool18.SharedPropsInternal.Caption = "Set Date Return Due"
        Appearance92.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ClipboardCheck32
        ButtonTool19.SharedPropsInternal.AppearancesLarge.Appearance = Appearance92
        ButtonTool19.SharedPropsInternal.Caption = "Set Date Provided"
        Appearance93.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ActivityRate32
        ButtonTool20.SharedPropsInternal.AppearancesLarge.Appearance = Appearance93
        ButtonTool20.SharedPropsInternal.Caption = "Show Billing"
        Appearance94.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ClipboardCheck32
        ButtonTool21.SharedPropsInternal.AppearancesLarge.Appearance = Appearance94
        ButtonTool21.SharedPropsInternal.Caption = "Set Notes"
        Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21})
        '
        '_TortenixResourceRequirement_Toolbars_Dock_Area_Right
        '
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(985, 162)
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Right.Name = "_TortenixResourceRequirement_Toolbars_Dock_Area_Right"
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 355)
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbMain
        '
        '_TortenixResourceRequirement_Toolbars_Dock_Area_Top
        '
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Top.Name = "_TortenixResourceRequirement_Toolbars_Dock_Area_Top"
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(985, 162)
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbMain
        '
        '_TortenixResourceRequirement_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 517)
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Bottom.Name = "_TortenixResourceRequirement_Toolbars_Dock_Area_Bottom"
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(985, 0)
        Me._TortenixResourceRequirement_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbMain
        '
        'TortenixResourceRequirement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitResourceRequirement)
        Me.Controls.Add(Me._TortenixResourceRequirement_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixResourceRequirement_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixResourceRequirement_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixResourceRequirement_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixResourceRequirement"
        Me.Size = New System.Drawing.Size(985, 517)
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgResourceAssignment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSResourceRequirement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgResourceHireLoanBillingPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitResourceRequirement.Panel1.ResumeLayout(False)
        Me.SplitResourceRequirement.Panel1.PerformLayout()
        Me.SplitResourceRequirement.Panel2.ResumeLayout(False)
        CType(Me.SplitResourceRequirement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitResourceRequirement.ResumeLayout(False)
        CType(Me.dgResourceRequirement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitBillingPeriods.Panel1.ResumeLayout(False)
        Me.splitBillingPeriods.Panel2.ResumeLayout(False)
        Me.splitBillingPeriods.Panel2.PerformLayout()
        CType(Me.splitBillingPeriods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitBillingPeriods.ResumeLayout(False)
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
