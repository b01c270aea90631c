<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCRMAccount
    Inherits frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account fax number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account landline number 1", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account email", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account address", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to add business type", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account address", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account email", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account fax number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account website URL", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account landline number 1", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account landline number 2", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblOpportunity", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardDsc")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordCardIDColumnName")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AccountName")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Opportunity")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OpportunityDsc")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AccountID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserID")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreateDate")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ExpectedCloseDate")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CloseDate")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Pipeline")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status", -1, 871916688)
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserNeed")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProposedSolution")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiscountPercentage")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Department")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Archive")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDepartment")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOpportunityLines")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblQuotes")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblUser")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactByContactID")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactByAccountID")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblOpportunityLines", 0)
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OpportunityLine")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Opportunity")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Product")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Narrative")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UnitPrice")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiscountPercentage")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiscountValue")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Quantity")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOpportunity")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProduct")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblQuotes", 0)
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Quote")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Opportunity")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreateDate")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserNeed")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProposedSolution")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiscountPercentage")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiscountValue")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceID")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ValidTo")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoice")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOpportunity")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblQuoteLines")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblQuoteLines", 2)
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QuoteLine")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Quote")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Product")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Narrative")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UnitPrice")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiscountPercentage")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiscountValue")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Quantity")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProduct")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblQuote")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(871916688)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account name", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbSchool")
        Dim NewOpportunity1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewOpportunity")
        Dim RemoveOpportunity1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveOpportunity")
        Dim NewOpportunity2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewOpportunity")
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RemoveOpportunity2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveOpportunity")
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuOpportunity As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuOpportunity")
        Dim NewOpportunity3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewOpportunity")
        Dim RemoveOpportunity3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveOpportunity")
        Me.cbxUser = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gbxInvoice = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtInvoiceFaxNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtInvoiceTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtInvoiceEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblInvoiceAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.TortenixAddressInvoice = New TortenixAddress()
        Me.lblInvoiceEmail = New Infragistics.Win.Misc.UltraLabel()
        Me.lblInvoiceTelephoneNo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblInvoiceFaxNo = New Infragistics.Win.Misc.UltraLabel()
        Me.chkBusinessType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxBusinessType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.btnAddRole = New Infragistics.Win.Misc.UltraButton()
        Me.lblAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxConvert = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.bsConvertTo = New System.Windows.Forms.BindingSource(Me.components)
        Me.TortenixAddress1 = New TortenixAddress()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblEmail = New Infragistics.Win.Misc.UltraLabel()
        Me.dgContactCategories = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsContactCategories = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblFax = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLandline1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFax = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtWebsiteURL = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblWebsiteURL = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLandline1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblLandline2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLandline2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgOpportunity = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsOpportunity = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixContactList1 = New TortenixContactList()
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblName = New Infragistics.Win.Misc.UltraLabel()
        Me.tcAccount = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tbOpportunity = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.bsParentContacts = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsChildContacts = New System.Windows.Forms.BindingSource(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.gbxInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInvoice.SuspendLayout()
        CType(Me.txtInvoiceFaxNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBusinessType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBusinessType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxConvert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsConvertTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgContactCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsContactCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWebsiteURL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandline1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandline2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.dgOpportunity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsOpportunity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcAccount.SuspendLayout()
        CType(Me.tbOpportunity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsParentContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsChildContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.tcAccount)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(734, 511)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxUser
        '
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxUser.DisplayLayout.Appearance = Appearance21
        Me.cbxUser.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxUser.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxUser.DisplayLayout.GroupByBox.Appearance = Appearance22
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxUser.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance23
        Me.cbxUser.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance24.BackColor2 = System.Drawing.SystemColors.Control
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxUser.DisplayLayout.GroupByBox.PromptAppearance = Appearance24
        Me.cbxUser.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxUser.DisplayLayout.MaxRowScrollRegions = 1
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxUser.DisplayLayout.Override.ActiveCellAppearance = Appearance25
        Appearance26.BackColor = System.Drawing.SystemColors.Highlight
        Appearance26.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxUser.DisplayLayout.Override.ActiveRowAppearance = Appearance26
        Me.cbxUser.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxUser.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Me.cbxUser.DisplayLayout.Override.CardAreaAppearance = Appearance27
        Appearance28.BorderColor = System.Drawing.Color.Silver
        Appearance28.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxUser.DisplayLayout.Override.CellAppearance = Appearance28
        Me.cbxUser.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxUser.DisplayLayout.Override.CellPadding = 0
        Appearance29.BackColor = System.Drawing.SystemColors.Control
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxUser.DisplayLayout.Override.GroupByRowAppearance = Appearance29
        Appearance30.TextHAlignAsString = "Left"
        Me.cbxUser.DisplayLayout.Override.HeaderAppearance = Appearance30
        Me.cbxUser.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxUser.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.Color.Silver
        Me.cbxUser.DisplayLayout.Override.RowAppearance = Appearance31
        Me.cbxUser.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxUser.DisplayLayout.Override.TemplateAddRowAppearance = Appearance32
        Me.cbxUser.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxUser.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxUser.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxUser.Location = New System.Drawing.Point(323, 218)
        Me.cbxUser.Name = "cbxUser"
        Me.cbxUser.Size = New System.Drawing.Size(100, 22)
        Me.cbxUser.TabIndex = 2
        Me.cbxUser.Visible = False
        '
        'cbxDepartment
        '
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDepartment.DisplayLayout.Appearance = Appearance33
        Me.cbxDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance34.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.GroupByBox.Appearance = Appearance34
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance35
        Me.cbxDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance36.BackColor2 = System.Drawing.SystemColors.Control
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance36
        Me.cbxDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance37
        Appearance38.BackColor = System.Drawing.SystemColors.Highlight
        Appearance38.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance38
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance39
        Appearance40.BorderColor = System.Drawing.Color.Silver
        Appearance40.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDepartment.DisplayLayout.Override.CellAppearance = Appearance40
        Me.cbxDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance41.BackColor = System.Drawing.SystemColors.Control
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance41
        Appearance42.TextHAlignAsString = "Left"
        Me.cbxDepartment.DisplayLayout.Override.HeaderAppearance = Appearance42
        Me.cbxDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.Color.Silver
        Me.cbxDepartment.DisplayLayout.Override.RowAppearance = Appearance43
        Me.cbxDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance44
        Me.cbxDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDepartment.Location = New System.Drawing.Point(563, 182)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(100, 22)
        Me.cbxDepartment.TabIndex = 1
        Me.cbxDepartment.Visible = False
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.gbxInvoice)
        Me.UltraTabPageControl1.Controls.Add(Me.chkBusinessType)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxBusinessType)
        Me.UltraTabPageControl1.Controls.Add(Me.btnAddRole)
        Me.UltraTabPageControl1.Controls.Add(Me.lblAddress)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxConvert)
        Me.UltraTabPageControl1.Controls.Add(Me.TortenixAddress1)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.lblEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.dgContactCategories)
        Me.UltraTabPageControl1.Controls.Add(Me.lblFax)
        Me.UltraTabPageControl1.Controls.Add(Me.lblLandline1)
        Me.UltraTabPageControl1.Controls.Add(Me.txtEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.txtFax)
        Me.UltraTabPageControl1.Controls.Add(Me.txtWebsiteURL)
        Me.UltraTabPageControl1.Controls.Add(Me.lblWebsiteURL)
        Me.UltraTabPageControl1.Controls.Add(Me.txtLandline1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblLandline2)
        Me.UltraTabPageControl1.Controls.Add(Me.txtLandline2)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(721, 436)
        '
        'gbxInvoice
        '
        Me.gbxInvoice.Controls.Add(Me.txtInvoiceFaxNo)
        Me.gbxInvoice.Controls.Add(Me.txtInvoiceTelNo)
        Me.gbxInvoice.Controls.Add(Me.txtInvoiceEmail)
        Me.gbxInvoice.Controls.Add(Me.lblInvoiceAddress)
        Me.gbxInvoice.Controls.Add(Me.TortenixAddressInvoice)
        Me.gbxInvoice.Controls.Add(Me.lblInvoiceEmail)
        Me.gbxInvoice.Controls.Add(Me.lblInvoiceTelephoneNo)
        Me.gbxInvoice.Controls.Add(Me.lblInvoiceFaxNo)
        Me.gbxInvoice.Location = New System.Drawing.Point(369, 13)
        Me.gbxInvoice.Name = "gbxInvoice"
        Me.gbxInvoice.Size = New System.Drawing.Size(351, 223)
        Me.gbxInvoice.TabIndex = 77
        Me.gbxInvoice.Text = "Invoice Contact Details"
        '
        'txtInvoiceFaxNo
        '
        PadlockExtender1.SetEnablePadlock(Me.txtInvoiceFaxNo, Tortenix.CoreV4.EnableType.None)
        Me.txtInvoiceFaxNo.Location = New System.Drawing.Point(94, 181)
        Me.txtInvoiceFaxNo.MaxLength = 20
        Me.txtInvoiceFaxNo.Name = "txtInvoiceFaxNo"
        PadlockExtender1.SetPadlockMargin(Me.txtInvoiceFaxNo, 2)
        Me.txtInvoiceFaxNo.Size = New System.Drawing.Size(117, 21)
        Me.txtInvoiceFaxNo.TabIndex = 78
        UltraToolTipInfo3.ToolTipText = "Enter account fax number"
        UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceFaxNo, UltraToolTipInfo3)
        '
        'txtInvoiceTelNo
        '
        PadlockExtender1.SetEnablePadlock(Me.txtInvoiceTelNo, Tortenix.CoreV4.EnableType.None)
        Me.txtInvoiceTelNo.Location = New System.Drawing.Point(94, 154)
        Me.txtInvoiceTelNo.MaxLength = 20
        Me.txtInvoiceTelNo.Name = "txtInvoiceTelNo"
        PadlockExtender1.SetPadlockMargin(Me.txtInvoiceTelNo, 2)
        Me.txtInvoiceTelNo.Size = New System.Drawing.Size(117, 21)
        Me.txtInvoiceTelNo.TabIndex = 78
        UltraToolTipInfo4.ToolTipText = "Enter account landline number 1"
        UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceTelNo, UltraToolTipInfo4)
        '
        'txtInvoiceEmail
        '
        PadlockExtender1.SetEnablePadlock(Me.txtInvoiceEmail, Tortenix.CoreV4.EnableType.None)
        Me.txtInvoiceEmail.Location = New System.Drawing.Point(94, 127)
        Me.txtInvoiceEmail.Name = "txtInvoiceEmail"
        PadlockExtender1.SetPadlockMargin(Me.txtInvoiceEmail, 2)
        Me.txtInvoiceEmail.Size = New System.Drawing.Size(223, 21)
        Me.txtInvoiceEmail.TabIndex = 78
        UltraToolTipInfo5.ToolTipText = "Enter account email"
        UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceEmail, UltraToolTipInfo5)
        '
        'lblInvoiceAddress
        '
        Appearance45.TextHAlignAsString = "Right"
        Me.lblInvoiceAddress.Appearance = Appearance45
        Me.lblInvoiceAddress.Location = New System.Drawing.Point(0, 29)
        Me.lblInvoiceAddress.Name = "lblInvoiceAddress"
        Me.lblInvoiceAddress.Size = New System.Drawing.Size(85, 23)
        Me.lblInvoiceAddress.TabIndex = 78
        Me.lblInvoiceAddress.Text = "Address :"
        '
        'TortenixAddressInvoice
        '
        Me.TortenixAddressInvoice.AddressLine1 = Nothing
        Me.TortenixAddressInvoice.AddressLine2 = Nothing
        Me.TortenixAddressInvoice.BackColor = System.Drawing.Color.Transparent
        Me.TortenixAddressInvoice.Country = Nothing
        Me.TortenixAddressInvoice.County = Nothing
        Me.TortenixAddressInvoice.Location = New System.Drawing.Point(94, 23)
        Me.TortenixAddressInvoice.Name = "TortenixAddressInvoice"
        Me.TortenixAddressInvoice.PostCode = Nothing
        Me.TortenixAddressInvoice.Size = New System.Drawing.Size(248, 96)
        Me.TortenixAddressInvoice.TabIndex = 78
        Me.TortenixAddressInvoice.Town = Nothing
        UltraToolTipInfo6.ToolTipText = "Enter account address"
        UltraToolTipManager1.SetUltraToolTip(Me.TortenixAddressInvoice, UltraToolTipInfo6)
        '
        'lblInvoiceEmail
        '
        Appearance46.TextHAlignAsString = "Right"
        Me.lblInvoiceEmail.Appearance = Appearance46
        Me.lblInvoiceEmail.Location = New System.Drawing.Point(0, 129)
        Me.lblInvoiceEmail.Name = "lblInvoiceEmail"
        Me.lblInvoiceEmail.Size = New System.Drawing.Size(85, 23)
        Me.lblInvoiceEmail.TabIndex = 79
        Me.lblInvoiceEmail.Text = "Email :"
        '
        'lblInvoiceTelephoneNo
        '
        Appearance47.TextHAlignAsString = "Right"
        Me.lblInvoiceTelephoneNo.Appearance = Appearance47
        Me.lblInvoiceTelephoneNo.Location = New System.Drawing.Point(0, 159)
        Me.lblInvoiceTelephoneNo.Name = "lblInvoiceTelephoneNo"
        Me.lblInvoiceTelephoneNo.Size = New System.Drawing.Size(85, 23)
        Me.lblInvoiceTelephoneNo.TabIndex = 81
        Me.lblInvoiceTelephoneNo.Text = "Telephone No:"
        '
        'lblInvoiceFaxNo
        '
        Appearance48.TextHAlignAsString = "Right"
        Me.lblInvoiceFaxNo.Appearance = Appearance48
        Me.lblInvoiceFaxNo.Location = New System.Drawing.Point(0, 189)
        Me.lblInvoiceFaxNo.Name = "lblInvoiceFaxNo"
        Me.lblInvoiceFaxNo.Size = New System.Drawing.Size(85, 23)
        Me.lblInvoiceFaxNo.TabIndex = 80
        Me.lblInvoiceFaxNo.Text = "Fax No :"
        '
        'chkBusinessType
        '
        Me.chkBusinessType.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBusinessType.Location = New System.Drawing.Point(5, 254)
        Me.chkBusinessType.Name = "chkBusinessType"
        Me.chkBusinessType.Size = New System.Drawing.Size(102, 20)
        Me.chkBusinessType.TabIndex = 76
        Me.chkBusinessType.Text = "Business Type :"
        UltraToolTipInfo7.ToolTipText = "Tick to add business type"
        UltraToolTipManager1.SetUltraToolTip(Me.chkBusinessType, UltraToolTipInfo7)
        '
        'cbxBusinessType
        '
        Me.cbxBusinessType.LimitToList = True
        Me.cbxBusinessType.Location = New System.Drawing.Point(113, 252)
        Me.cbxBusinessType.Name = "cbxBusinessType"
        Me.cbxBusinessType.Size = New System.Drawing.Size(223, 22)
        Me.cbxBusinessType.TabIndex = 73
        UltraToolTipInfo8.ToolTipTextFormatted = "Select the business type of this account"
        UltraToolTipInfo8.ToolTipTitle = "Area"
        UltraToolTipManager1.SetUltraToolTip(Me.cbxBusinessType, UltraToolTipInfo8)
        '
        'btnAddRole
        '
        Me.btnAddRole.Location = New System.Drawing.Point(614, 247)
        Me.btnAddRole.Name = "btnAddRole"
        Me.btnAddRole.Size = New System.Drawing.Size(75, 23)
        Me.btnAddRole.TabIndex = 70
        Me.btnAddRole.Text = "Add Role"
        '
        'lblAddress
        '
        Appearance49.TextHAlignAsString = "Right"
        Me.lblAddress.Appearance = Appearance49
        Me.lblAddress.Location = New System.Drawing.Point(7, 19)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(100, 23)
        Me.lblAddress.TabIndex = 39
        Me.lblAddress.Text = "Address :"
        '
        'cbxConvert
        '
        Me.cbxConvert.DataSource = Me.bsConvertTo
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxConvert.DisplayLayout.Appearance = Appearance50
        Me.cbxConvert.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxConvert.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxConvert.DisplayLayout.GroupByBox.Appearance = Appearance51
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxConvert.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance52
        Me.cbxConvert.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance53.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance53.BackColor2 = System.Drawing.SystemColors.Control
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxConvert.DisplayLayout.GroupByBox.PromptAppearance = Appearance53
        Me.cbxConvert.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxConvert.DisplayLayout.MaxRowScrollRegions = 1
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxConvert.DisplayLayout.Override.ActiveCellAppearance = Appearance54
        Appearance55.BackColor = System.Drawing.SystemColors.Highlight
        Appearance55.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxConvert.DisplayLayout.Override.ActiveRowAppearance = Appearance55
        Me.cbxConvert.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxConvert.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Me.cbxConvert.DisplayLayout.Override.CardAreaAppearance = Appearance56
        Appearance57.BorderColor = System.Drawing.Color.Silver
        Appearance57.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxConvert.DisplayLayout.Override.CellAppearance = Appearance57
        Me.cbxConvert.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxConvert.DisplayLayout.Override.CellPadding = 0
        Appearance58.BackColor = System.Drawing.SystemColors.Control
        Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance58.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance58.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxConvert.DisplayLayout.Override.GroupByRowAppearance = Appearance58
        Appearance59.TextHAlignAsString = "Left"
        Me.cbxConvert.DisplayLayout.Override.HeaderAppearance = Appearance59
        Me.cbxConvert.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxConvert.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.BorderColor = System.Drawing.Color.Silver
        Me.cbxConvert.DisplayLayout.Override.RowAppearance = Appearance60
        Me.cbxConvert.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance61.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxConvert.DisplayLayout.Override.TemplateAddRowAppearance = Appearance61
        Me.cbxConvert.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxConvert.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxConvert.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxConvert.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxConvert.LimitToList = True
        Me.cbxConvert.Location = New System.Drawing.Point(475, 248)
        Me.cbxConvert.Name = "cbxConvert"
        Me.cbxConvert.Size = New System.Drawing.Size(133, 22)
        Me.cbxConvert.TabIndex = 57
        '
        'TortenixAddress1
        '
        Me.TortenixAddress1.AddressLine1 = Nothing
        Me.TortenixAddress1.AddressLine2 = Nothing
        Me.TortenixAddress1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixAddress1.Country = Nothing
        Me.TortenixAddress1.County = Nothing
        Me.TortenixAddress1.Location = New System.Drawing.Point(113, 13)
        Me.TortenixAddress1.Name = "TortenixAddress1"
        Me.TortenixAddress1.PostCode = Nothing
        Me.TortenixAddress1.Size = New System.Drawing.Size(248, 96)
        Me.TortenixAddress1.TabIndex = 40
        Me.TortenixAddress1.Town = Nothing
        UltraToolTipInfo9.ToolTipText = "Enter account address"
        UltraToolTipManager1.SetUltraToolTip(Me.TortenixAddress1, UltraToolTipInfo9)
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(369, 252)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 67
        Me.UltraLabel2.Text = "Convert Contact to"
        '
        'lblEmail
        '
        Appearance62.TextHAlignAsString = "Right"
        Me.lblEmail.Appearance = Appearance62
        Me.lblEmail.Location = New System.Drawing.Point(7, 121)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(100, 23)
        Me.lblEmail.TabIndex = 43
        Me.lblEmail.Text = "Email :"
        '
        'dgContactCategories
        '
        Me.dgContactCategories.DataSource = Me.bsContactCategories
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgContactCategories.DisplayLayout.Appearance = Appearance63
        Me.dgContactCategories.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.dgContactCategories.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContactCategories.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance64.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance64.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance64.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactCategories.DisplayLayout.GroupByBox.Appearance = Appearance64
        Appearance65.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactCategories.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance65
        Me.dgContactCategories.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContactCategories.DisplayLayout.GroupByBox.Hidden = True
        Appearance66.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance66.BackColor2 = System.Drawing.SystemColors.Control
        Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance66.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactCategories.DisplayLayout.GroupByBox.PromptAppearance = Appearance66
        Me.dgContactCategories.DisplayLayout.MaxColScrollRegions = 1
        Me.dgContactCategories.DisplayLayout.MaxRowScrollRegions = 1
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgContactCategories.DisplayLayout.Override.ActiveCellAppearance = Appearance67
        Appearance68.BackColor = System.Drawing.SystemColors.Highlight
        Appearance68.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgContactCategories.DisplayLayout.Override.ActiveRowAppearance = Appearance68
        Me.dgContactCategories.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgContactCategories.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Me.dgContactCategories.DisplayLayout.Override.CardAreaAppearance = Appearance69
        Appearance70.BorderColor = System.Drawing.Color.Silver
        Appearance70.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgContactCategories.DisplayLayout.Override.CellAppearance = Appearance70
        Me.dgContactCategories.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgContactCategories.DisplayLayout.Override.CellPadding = 0
        Me.dgContactCategories.DisplayLayout.Override.GroupByColumnsHidden = Infragistics.Win.DefaultableBoolean.[True]
        Appearance71.BackColor = System.Drawing.SystemColors.Control
        Appearance71.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance71.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance71.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance71.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactCategories.DisplayLayout.Override.GroupByRowAppearance = Appearance71
        Appearance72.TextHAlignAsString = "Left"
        Me.dgContactCategories.DisplayLayout.Override.HeaderAppearance = Appearance72
        Me.dgContactCategories.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgContactCategories.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.BorderColor = System.Drawing.Color.Silver
        Me.dgContactCategories.DisplayLayout.Override.RowAppearance = Appearance73
        Me.dgContactCategories.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance74.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgContactCategories.DisplayLayout.Override.TemplateAddRowAppearance = Appearance74
        Me.dgContactCategories.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgContactCategories.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgContactCategories.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgContactCategories.Location = New System.Drawing.Point(369, 281)
        Me.dgContactCategories.Name = "dgContactCategories"
        Me.dgContactCategories.Size = New System.Drawing.Size(342, 155)
        Me.dgContactCategories.TabIndex = 66
        '
        'lblFax
        '
        Appearance75.TextHAlignAsString = "Right"
        Me.lblFax.Appearance = Appearance75
        Me.lblFax.Location = New System.Drawing.Point(7, 202)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(100, 23)
        Me.lblFax.TabIndex = 44
        Me.lblFax.Text = "Fax No :"
        '
        'lblLandline1
        '
        Appearance76.TextHAlignAsString = "Right"
        Me.lblLandline1.Appearance = Appearance76
        Me.lblLandline1.Location = New System.Drawing.Point(7, 148)
        Me.lblLandline1.Name = "lblLandline1"
        Me.lblLandline1.Size = New System.Drawing.Size(100, 23)
        Me.lblLandline1.TabIndex = 48
        Me.lblLandline1.Text = "Landline No (1) :"
        '
        'txtEmail
        '
        PadlockExtender1.SetEnablePadlock(Me.txtEmail, Tortenix.CoreV4.EnableType.None)
        Me.txtEmail.Location = New System.Drawing.Point(113, 117)
        Me.txtEmail.Name = "txtEmail"
        PadlockExtender1.SetPadlockMargin(Me.txtEmail, 2)
        Me.txtEmail.Size = New System.Drawing.Size(223, 21)
        Me.txtEmail.TabIndex = 41
        UltraToolTipInfo10.ToolTipText = "Enter account email"
        UltraToolTipManager1.SetUltraToolTip(Me.txtEmail, UltraToolTipInfo10)
        '
        'txtFax
        '
        PadlockExtender1.SetEnablePadlock(Me.txtFax, Tortenix.CoreV4.EnableType.None)
        Me.txtFax.Location = New System.Drawing.Point(113, 198)
        Me.txtFax.MaxLength = 20
        Me.txtFax.Name = "txtFax"
        PadlockExtender1.SetPadlockMargin(Me.txtFax, 2)
        Me.txtFax.Size = New System.Drawing.Size(117, 21)
        Me.txtFax.TabIndex = 50
        UltraToolTipInfo11.ToolTipText = "Enter account fax number"
        UltraToolTipManager1.SetUltraToolTip(Me.txtFax, UltraToolTipInfo11)
        '
        'txtWebsiteURL
        '
        PadlockExtender1.SetEnablePadlock(Me.txtWebsiteURL, Tortenix.CoreV4.EnableType.None)
        Me.txtWebsiteURL.Location = New System.Drawing.Point(113, 225)
        Me.txtWebsiteURL.Name = "txtWebsiteURL"
        PadlockExtender1.SetPadlockMargin(Me.txtWebsiteURL, 2)
        Me.txtWebsiteURL.Size = New System.Drawing.Size(223, 21)
        Me.txtWebsiteURL.TabIndex = 51
        UltraToolTipInfo12.ToolTipText = "Enter account website URL"
        UltraToolTipManager1.SetUltraToolTip(Me.txtWebsiteURL, UltraToolTipInfo12)
        '
        'lblWebsiteURL
        '
        Appearance77.TextHAlignAsString = "Right"
        Me.lblWebsiteURL.Appearance = Appearance77
        Me.lblWebsiteURL.Location = New System.Drawing.Point(7, 229)
        Me.lblWebsiteURL.Name = "lblWebsiteURL"
        Me.lblWebsiteURL.Size = New System.Drawing.Size(100, 23)
        Me.lblWebsiteURL.TabIndex = 63
        Me.lblWebsiteURL.Text = "Website URL :"
        '
        'txtLandline1
        '
        PadlockExtender1.SetEnablePadlock(Me.txtLandline1, Tortenix.CoreV4.EnableType.None)
        Me.txtLandline1.Location = New System.Drawing.Point(113, 144)
        Me.txtLandline1.MaxLength = 20
        Me.txtLandline1.Name = "txtLandline1"
        PadlockExtender1.SetPadlockMargin(Me.txtLandline1, 2)
        Me.txtLandline1.Size = New System.Drawing.Size(117, 21)
        Me.txtLandline1.TabIndex = 42
        UltraToolTipInfo13.ToolTipText = "Enter account landline number 1"
        UltraToolTipManager1.SetUltraToolTip(Me.txtLandline1, UltraToolTipInfo13)
        '
        'lblLandline2
        '
        Appearance78.TextHAlignAsString = "Right"
        Me.lblLandline2.Appearance = Appearance78
        Me.lblLandline2.Location = New System.Drawing.Point(7, 175)
        Me.lblLandline2.Name = "lblLandline2"
        Me.lblLandline2.Size = New System.Drawing.Size(100, 23)
        Me.lblLandline2.TabIndex = 60
        Me.lblLandline2.Text = "Landline No (2) :"
        '
        'txtLandline2
        '
        PadlockExtender1.SetEnablePadlock(Me.txtLandline2, Tortenix.CoreV4.EnableType.None)
        Me.txtLandline2.Location = New System.Drawing.Point(113, 171)
        Me.txtLandline2.MaxLength = 20
        Me.txtLandline2.Name = "txtLandline2"
        PadlockExtender1.SetPadlockMargin(Me.txtLandline2, 2)
        Me.txtLandline2.Size = New System.Drawing.Size(117, 21)
        Me.txtLandline2.TabIndex = 45
        UltraToolTipInfo14.ToolTipText = "Enter account landline number 2"
        UltraToolTipManager1.SetUltraToolTip(Me.txtLandline2, UltraToolTipInfo14)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.cbxUser)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxDepartment)
        Me.UltraTabPageControl2.Controls.Add(Me.dgOpportunity)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(721, 436)
        '
        'dgOpportunity
        '
        Me.dgOpportunity.DataSource = Me.bsOpportunity
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgOpportunity.DisplayLayout.Appearance = Appearance79
        Me.dgOpportunity.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 1
        UltraGridColumn1.Hidden = True
        UltraGridColumn1.Width = 123
        UltraGridColumn2.Header.VisiblePosition = 3
        UltraGridColumn2.Hidden = True
        UltraGridColumn2.Width = 137
        UltraGridColumn3.Header.VisiblePosition = 5
        UltraGridColumn3.Hidden = True
        UltraGridColumn3.Width = 107
        UltraGridColumn4.Header.Caption = "Account Name"
        UltraGridColumn4.Header.VisiblePosition = 7
        UltraGridColumn4.Hidden = True
        UltraGridColumn4.Width = 132
        UltraGridColumn5.Header.VisiblePosition = 2
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.Caption = "Opportunity Dsc"
        UltraGridColumn6.Header.VisiblePosition = 0
        UltraGridColumn6.Width = 139
        UltraGridColumn7.Header.VisiblePosition = 4
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn8.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn8.Header.VisiblePosition = 8
        UltraGridColumn8.Hidden = True
        UltraGridColumn8.Width = 57
        UltraGridColumn9.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn9.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn9.EditorComponent = Me.cbxUser
        UltraGridColumn9.Header.Caption = "User"
        UltraGridColumn9.Header.VisiblePosition = 6
        UltraGridColumn9.Width = 103
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn10.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn10.Header.Caption = "Create Date"
        UltraGridColumn10.Header.VisiblePosition = 10
        UltraGridColumn10.Width = 50
        UltraGridColumn11.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn11.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn11.Header.Caption = "Expected Close Date"
        UltraGridColumn11.Header.VisiblePosition = 11
        UltraGridColumn11.Width = 83
        UltraGridColumn12.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn12.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn12.Header.Caption = "Close Date"
        UltraGridColumn12.Header.VisiblePosition = 12
        UltraGridColumn12.Width = 45
        UltraGridColumn13.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn13.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn13.Header.VisiblePosition = 13
        UltraGridColumn13.Width = 39
        UltraGridColumn14.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn14.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn14.Header.VisiblePosition = 14
        UltraGridColumn14.Width = 45
        UltraGridColumn15.Header.VisiblePosition = 16
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 17
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn17.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn17.Header.Caption = "Discount Percentage"
        UltraGridColumn17.Header.VisiblePosition = 15
        UltraGridColumn17.Width = 108
        UltraGridColumn18.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn18.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn18.EditorComponent = Me.cbxDepartment
        UltraGridColumn18.Header.VisiblePosition = 9
        UltraGridColumn18.Width = 107
        UltraGridColumn19.Header.VisiblePosition = 23
        UltraGridColumn19.Hidden = True
        UltraGridColumn19.Width = 54
        UltraGridColumn20.Header.VisiblePosition = 20
        UltraGridColumn20.Hidden = True
        UltraGridColumn21.Header.VisiblePosition = 24
        UltraGridColumn22.Header.VisiblePosition = 25
        UltraGridColumn23.Header.VisiblePosition = 21
        UltraGridColumn23.Hidden = True
        UltraGridColumn24.Header.VisiblePosition = 18
        UltraGridColumn24.Hidden = True
        UltraGridColumn25.Header.VisiblePosition = 19
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.Header.VisiblePosition = 22
        UltraGridColumn26.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26})
        UltraGridColumn27.Header.VisiblePosition = 0
        UltraGridColumn28.Header.VisiblePosition = 1
        UltraGridColumn29.Header.VisiblePosition = 2
        UltraGridColumn30.Header.VisiblePosition = 3
        UltraGridColumn31.Header.VisiblePosition = 4
        UltraGridColumn32.Header.VisiblePosition = 5
        UltraGridColumn33.Header.VisiblePosition = 6
        UltraGridColumn34.Header.VisiblePosition = 7
        UltraGridColumn35.Header.VisiblePosition = 8
        UltraGridColumn36.Header.VisiblePosition = 9
        UltraGridColumn37.Header.VisiblePosition = 10
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37})
        UltraGridColumn38.Header.VisiblePosition = 0
        UltraGridColumn39.Header.VisiblePosition = 1
        UltraGridColumn40.Header.VisiblePosition = 2
        UltraGridColumn41.Header.VisiblePosition = 3
        UltraGridColumn42.Header.VisiblePosition = 4
        UltraGridColumn43.Header.VisiblePosition = 5
        UltraGridColumn44.Header.VisiblePosition = 6
        UltraGridColumn45.Header.VisiblePosition = 7
        UltraGridColumn46.Header.VisiblePosition = 8
        UltraGridColumn47.Header.VisiblePosition = 9
        UltraGridColumn48.Header.VisiblePosition = 10
        UltraGridColumn49.Header.VisiblePosition = 12
        UltraGridColumn50.Header.VisiblePosition = 11
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50})
        UltraGridColumn51.Header.VisiblePosition = 0
        UltraGridColumn52.Header.VisiblePosition = 1
        UltraGridColumn53.Header.VisiblePosition = 2
        UltraGridColumn54.Header.VisiblePosition = 3
        UltraGridColumn55.Header.VisiblePosition = 4
        UltraGridColumn56.Header.VisiblePosition = 5
        UltraGridColumn57.Header.VisiblePosition = 6
        UltraGridColumn58.Header.VisiblePosition = 7
        UltraGridColumn59.Header.VisiblePosition = 8
        UltraGridColumn60.Header.VisiblePosition = 9
        UltraGridColumn61.Header.VisiblePosition = 10
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61})
        Me.dgOpportunity.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgOpportunity.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgOpportunity.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgOpportunity.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.dgOpportunity.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgOpportunity.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance80.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance80.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance80.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance80.BorderColor = System.Drawing.SystemColors.Window
        Me.dgOpportunity.DisplayLayout.GroupByBox.Appearance = Appearance80
        Appearance81.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgOpportunity.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance81
        Me.dgOpportunity.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance82.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance82.BackColor2 = System.Drawing.SystemColors.Control
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance82.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgOpportunity.DisplayLayout.GroupByBox.PromptAppearance = Appearance82
        Me.dgOpportunity.DisplayLayout.MaxColScrollRegions = 1
        Me.dgOpportunity.DisplayLayout.MaxRowScrollRegions = 1
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Appearance83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgOpportunity.DisplayLayout.Override.ActiveCellAppearance = Appearance83
        Appearance84.BackColor = System.Drawing.SystemColors.Highlight
        Appearance84.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgOpportunity.DisplayLayout.Override.ActiveRowAppearance = Appearance84
        Me.dgOpportunity.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgOpportunity.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Me.dgOpportunity.DisplayLayout.Override.CardAreaAppearance = Appearance85
        Appearance86.BorderColor = System.Drawing.Color.Silver
        Appearance86.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgOpportunity.DisplayLayout.Override.CellAppearance = Appearance86
        Me.dgOpportunity.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgOpportunity.DisplayLayout.Override.CellPadding = 0
        Appearance87.BackColor = System.Drawing.SystemColors.Control
        Appearance87.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance87.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance87.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance87.BorderColor = System.Drawing.SystemColors.Window
        Me.dgOpportunity.DisplayLayout.Override.GroupByRowAppearance = Appearance87
        Appearance88.TextHAlignAsString = "Left"
        Me.dgOpportunity.DisplayLayout.Override.HeaderAppearance = Appearance88
        Me.dgOpportunity.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgOpportunity.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance89.BackColor = System.Drawing.SystemColors.Window
        Appearance89.BorderColor = System.Drawing.Color.Silver
        Me.dgOpportunity.DisplayLayout.Override.RowAppearance = Appearance89
        Me.dgOpportunity.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance90.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgOpportunity.DisplayLayout.Override.TemplateAddRowAppearance = Appearance90
        Me.dgOpportunity.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgOpportunity.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ValueList1.Key = "vlStatus"
        ValueListItem1.DataValue = CType(0, Byte)
        ValueListItem1.DisplayText = "Open"
        ValueListItem2.DataValue = CType(1, Byte)
        ValueListItem2.DisplayText = "Won"
        ValueListItem3.DataValue = CType(2, Byte)
        ValueListItem3.DisplayText = "Lost"
        ValueListItem4.DataValue = CType(3, Byte)
        ValueListItem4.DisplayText = "Suspended"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.dgOpportunity.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1})
        Me.dgOpportunity.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgOpportunity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgOpportunity.Location = New System.Drawing.Point(0, 0)
        Me.dgOpportunity.Name = "dgOpportunity"
        Me.dgOpportunity.Size = New System.Drawing.Size(721, 436)
        Me.dgOpportunity.TabIndex = 0
        '
        'bsOpportunity
        '
        Me.bsOpportunity.DataSource = GetType(Tortenix.DataObject.Models.tblOpportunity)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.TortenixContactList1)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(721, 436)
        '
        'TortenixContactList1
        '
        Me.TortenixContactList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixContactList1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixContactList1.Name = "TortenixContactList1"
        Me.TortenixContactList1.Size = New System.Drawing.Size(721, 436)
        Me.TortenixContactList1.TabIndex = 0
        '
        'txtName
        '
        PadlockExtender1.SetEnablePadlock(Me.txtName, Tortenix.CoreV4.EnableType.None)
        Me.txtName.Location = New System.Drawing.Point(106, 13)
        Me.txtName.Name = "txtName"
        PadlockExtender1.SetPadlockMargin(Me.txtName, 2)
        Me.txtName.Size = New System.Drawing.Size(223, 21)
        Me.txtName.TabIndex = 71
        UltraToolTipInfo15.ToolTipText = "Enter account name"
        UltraToolTipManager1.SetUltraToolTip(Me.txtName, UltraToolTipInfo15)
        '
        'lblName
        '
        Appearance91.TextHAlignAsString = "Right"
        Me.lblName.Appearance = Appearance91
        Me.lblName.Location = New System.Drawing.Point(25, 17)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(75, 23)
        Me.lblName.TabIndex = 37
        Me.lblName.Text = "Name :"
        '
        'tcAccount
        '
        Me.tcAccount.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcAccount.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcAccount.Controls.Add(Me.UltraTabPageControl1)
        Me.tcAccount.Controls.Add(Me.UltraTabPageControl2)
        Me.tcAccount.Controls.Add(Me.UltraTabPageControl3)
        Me.tcAccount.Location = New System.Drawing.Point(6, 46)
        Me.tcAccount.Name = "tcAccount"
        Me.tcAccount.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcAccount.Size = New System.Drawing.Size(725, 462)
        Me.tcAccount.TabIndex = 37
        UltraTab1.Key = "Details"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Details"
        UltraTab2.Key = "Opportunities"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Opportunities"
        UltraTab3.Key = "Contacts"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "Contacts"
        Me.tcAccount.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(721, 436)
        '
        'tbOpportunity
        '
        Me.tbOpportunity.DesignerFlags = 1
        Me.tbOpportunity.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Floating
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingLocation = New System.Drawing.Point(153, 436)
        UltraToolbar1.FloatingSize = New System.Drawing.Size(44, 22)
        NewOpportunity1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        NewOpportunity1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RemoveOpportunity1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RemoveOpportunity1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewOpportunity1, RemoveOpportunity1})
        UltraToolbar1.Text = "tbSchool"
        UltraToolbar1.Visible = False
        Me.tbOpportunity.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance92.Image = Global.Tortenix.Dashboard.My.Resources.Resources.School32
        NewOpportunity2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance92
        NewOpportunity2.SharedPropsInternal.Caption = "New Opportunity"
        Appearance93.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        RemoveOpportunity2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance93
        RemoveOpportunity2.SharedPropsInternal.Caption = "Remove Opportunity"
        PopupMenuOpportunity.SharedPropsInternal.Caption = "PopupMenuOpportunities"
        PopupMenuOpportunity.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewOpportunity3, RemoveOpportunity3})
        Me.tbOpportunity.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewOpportunity2, RemoveOpportunity2, PopupMenuOpportunity})
        '
        'bsParentContacts
        '
        Me.bsParentContacts.DataSource = GetType(Tortenix.DataObject.Models.tblContact)
        '
        'bsChildContacts
        '
        Me.bsChildContacts.DataSource = GetType(Tortenix.DataObject.Models.tblContact)
        '
        'frmCRMAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 700)
        Me.Name = "frmCRMAccount"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Tag = ""
        Me.Text = "Accounts"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.gbxInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInvoice.ResumeLayout(False)
        Me.gbxInvoice.PerformLayout()
        CType(Me.txtInvoiceFaxNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBusinessType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBusinessType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxConvert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsConvertTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgContactCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsContactCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWebsiteURL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandline1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandline2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.dgOpportunity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsOpportunity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcAccount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcAccount.ResumeLayout(False)
        CType(Me.tbOpportunity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsParentContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsChildContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bsContactCategories As BindingSource
    Friend WithEvents bsConvertTo As BindingSource
    Friend WithEvents bsChildContacts As BindingSource
    Friend WithEvents bsParentContacts As BindingSource
    Friend WithEvents tcAccount As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnAddRole As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxConvert As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TortenixAddress1 As TortenixAddress
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgContactCategories As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblFax As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLandline1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtFax As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtWebsiteURL As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblWebsiteURL As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLandline1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLandline2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLandline2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dgOpportunity As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsOpportunity As BindingSource
    Friend WithEvents tbOpportunity As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents cbxUser As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TortenixContactList1 As TortenixContactList
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxBusinessType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkBusinessType As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents gbxInvoice As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblInvoiceAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TortenixAddressInvoice As TortenixAddress
    Friend WithEvents lblInvoiceEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblInvoiceTelephoneNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblInvoiceFaxNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtInvoiceFaxNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtInvoiceTelNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtInvoiceEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
