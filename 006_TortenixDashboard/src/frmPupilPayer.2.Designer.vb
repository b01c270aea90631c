Partial Class frmPupilPayer
    Inherits frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Fax Number", Infragistics.Win.ToolTipImage.[Default], "Fax No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Fax Number", Infragistics.Win.ToolTipImage.[Default], "Fax No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter School Contact Details", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPupilPayer))
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Delete")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter third contact details for this school", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Parent Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Delete")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the primary contact details for this school", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim EditorButton5 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton6 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Delete")
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Secondary contact details for this school", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Parent Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Parent Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Payer Address", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Mobile Number", Infragistics.Win.ToolTipImage.[Default], "Mobile No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Mobile Number", Infragistics.Win.ToolTipImage.[Default], "Mobile No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Email Address", Infragistics.Win.ToolTipImage.[Default], "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Fax Number", Infragistics.Win.ToolTipImage.[Default], "Fax No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Home Telephone Number", Infragistics.Win.ToolTipImage.[Default], "Home Tel No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Email Address", Infragistics.Win.ToolTipImage.[Default], "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Fax Number", Infragistics.Win.ToolTipImage.[Default], "Fax No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Home Telephone Number", Infragistics.Win.ToolTipImage.[Default], "Home Tel No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Address", Infragistics.Win.ToolTipImage.[Default], "Payers Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoPupilLookup", -1)
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastName", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstName")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DOB")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine1")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine2")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Town")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("County")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PostCode")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ParentHomeTelNo")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilName")
        Dim UltraGridColumn402 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CurrentSchool")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Name")
        Dim UltraGridColumn9A As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Address")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressSingleLine")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NameAndAddress")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NameAndAddressSingleLine")
        Dim Appearance241 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance184 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance211 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance191 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance205 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance207 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance237 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance242 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21A As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo71 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to apply a Subscription Remission", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to apply an Instrument-Hire Remission", Infragistics.Win.ToolTipImage.[Default], "Instrument-Hire Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to apply a Group-based Remission", Infragistics.Win.ToolTipImage.[Default], "Group Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to apply a Centre-based Remission", Infragistics.Win.ToolTipImage.[Default], "Centre Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo67 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to apply a School-based Remission", Infragistics.Win.ToolTipImage.[Default], "School Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance52A As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo36A As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Address", Infragistics.Win.ToolTipImage.[Default], "Payers Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo86 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Payer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo40A As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Address", Infragistics.Win.ToolTipImage.[Default], "Payers Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Address", Infragistics.Win.ToolTipImage.[Default], "Payers Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22A As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo68 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to apply a School-based Remission", Infragistics.Win.ToolTipImage.[Default], "School Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Set the Account Status", Infragistics.Win.ToolTipImage.[Default], "Fax No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo52A As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the Status of the Account", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1A As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Debt Allowance Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1B As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Debt Allowance", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance261 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box if they will pay by Direct Debit", Infragistics.Win.ToolTipImage.[Default], "DD Payer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Direct Debit Monetary Value", Infragistics.Win.ToolTipImage.[Default], "Direct Debit Value", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Account Number", Infragistics.Win.ToolTipImage.[Default], "Account No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Direct Debit Reference Number", Infragistics.Win.ToolTipImage.[Default], "DD Ref No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31A As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Account Name", Infragistics.Win.ToolTipImage.[Default], "Account Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1A As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo30A As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Direct Debit Reference Number", Infragistics.Win.ToolTipImage.[Default], "DD Ref No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5A As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo29A As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Direct Debit Monetary Value", Infragistics.Win.ToolTipImage.[Default], "Direct Debit Value", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9A As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo31B As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Account Name", Infragistics.Win.ToolTipImage.[Default], "Account Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1C As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Sort Code", Infragistics.Win.ToolTipImage.[Default], "Sort Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31C As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Payers Account Number", Infragistics.Win.ToolTipImage.[Default], "Account No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Payer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Payer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Account Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Payer Account Number", Infragistics.Win.ToolTipImage.[Default], "Account Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer Type", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25A As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1D As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Account Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1E As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Payer Name", Infragistics.Win.ToolTipImage.[Default], "Account Number", Infragistics.Win.DefaultableBoolean.[Default])
        Me.tabDetails = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtBusinessNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxContactDetails = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtThirdContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblThirdContact = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPrimaryContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSecondaryContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblSecondaryContact = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPrimaryContact = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDirectDebitStatus = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDebtAllowanceStatus = New Infragistics.Win.Misc.UltraLabel()
        Me.txtAccountStatus = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAccountStatus = New Infragistics.Win.Misc.UltraLabel()
        Me.TortenixPayerSummary1 = New Tortenix.Dashboard.TortenixPayerSummary()
        Me.txtAddress = New Tortenix.Dashboard.TortenixAddress()
        Me.txtMobTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblMobTelNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFaxNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtHomeTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEmail = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFaxNo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblHomeTelNo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgPupils = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsPupilLookup = New System.Windows.Forms.BindingSource(Me.components)
        Me.tabLedger = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixLedger1 = New Tortenix.Dashboard.TortenixLedger()
        Me.tabAdjustBilling = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixDebtorBillingAdjustment1 = New Tortenix.Dashboard.TortenixDebtorBillingAdjustment()
        Me.tabRemissions = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnDuplicateRemission = New System.Windows.Forms.Button()
        Me.chkSubscription = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpSubscription = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cbxSubscription = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkResourceHire = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCentre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpCentre = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpGroup = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpResourceHire = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpSchool = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cbxResourceHire = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCentre = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblLastChecked = New Infragistics.Win.Misc.UltraLabel()
        Me.lblRemission = New Infragistics.Win.Misc.UltraLabel()
        Me.tabNotes = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtNotes = New Tortenix.CoreV4.TortenixRichTextEditor()
        Me.tabCorrespondance = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixCustomerNotes1 = New Tortenix.Dashboard.TortenixContactActivity()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixUserPublishProfile1 = New Tortenix.Dashboard.TortenixContactPublishProfile()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gbxGA1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optGA1Status = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblGAName = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGAName = New Tortenix.CoreV4.TortenixName()
        Me.lblGAAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.lblGAStatus = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpGAAppDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGAAddres = New Tortenix.Dashboard.TortenixAddress()
        Me.chkGAEnable = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TortenixPupilTuitionCredit = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixTuitionCredits1 = New Tortenix.Dashboard.TortenixTuitionCredits()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixSummons1 = New Tortenix.Dashboard.TortenixSummons()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.meDDSortCode = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.optAccountStatus = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblDebtorAllowanceNotes = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDebtAllowanceNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnDebtorAllowance = New Infragistics.Win.Misc.UltraButton()
        Me.dtpDebtAllowance = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkDebtAllowance = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblStartDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkUseRemLet = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkDDEnabled = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.curDDAmount = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblDDAccountNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDDRef = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtDDAccountName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblDDRef = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDDAmount = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDDAccountName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDDSortcode = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDDAccountNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixResourceHireLoan1 = New Tortenix.Dashboard.TortenixResourceHireLoan()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixUserAccess1 = New Tortenix.Dashboard.TortenixUserAccess()
        Me.bsResourceHire = New System.Windows.Forms.BindingSource(Me.components)
        Me.tabBillingSummary = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tabOtherInfo = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.lblDebtorType = New Infragistics.Win.Misc.UltraLabel()
        Me.txtContactName = New Tortenix.CoreV4.TortenixName()
        Me.lblDebtorAccountNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDebtorAccountNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optContactType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblContactType = New Infragistics.Win.Misc.UltraLabel()
        Me.lblContactTypeExisting = New Infragistics.Win.Misc.UltraLabel()
        Me.txtOrgContactName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.bsPupilTuition = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsPupilGroup = New System.Windows.Forms.BindingSource(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetails.SuspendLayout()
        CType(Me.txtBusinessNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxContactDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxContactDetails.SuspendLayout()
        CType(Me.txtThirdContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrimaryContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecondaryContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHomeTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.dgPupils, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupilLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLedger.SuspendLayout()
        Me.tabAdjustBilling.SuspendLayout()
        Me.tabRemissions.SuspendLayout()
        CType(Me.chkSubscription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpSubscription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubscription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResourceHire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpResourceHire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceHire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabNotes.SuspendLayout()
        Me.tabCorrespondance.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.gbxGA1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxGA1.SuspendLayout()
        CType(Me.optGA1Status, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpGAAppDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGAEnable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TortenixPupilTuitionCredit.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.optAccountStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDebtAllowanceNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDebtAllowance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDebtAllowance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseRemLet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDDEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.curDDAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDDRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDDAccountName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDDAccountNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl7.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.bsResourceHire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        CType(Me.txtDebtorAccountNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optContactType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrgContactName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupilTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupilGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtOrgContactName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optContactType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblContactTypeExisting)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblContactType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtDebtorAccountNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TabControl1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtContactName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDebtorType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDebtorAccountNo)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(984, 526)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'tabDetails
        '
        Me.tabDetails.Controls.Add(Me.txtBusinessNo)
        Me.tabDetails.Controls.Add(Me.UltraLabel3)
        Me.tabDetails.Controls.Add(Me.gbxContactDetails)
        Me.tabDetails.Controls.Add(Me.UltraLabel2)
        Me.tabDetails.Controls.Add(Me.UltraLabel1)
        Me.tabDetails.Controls.Add(Me.txtDirectDebitStatus)
        Me.tabDetails.Controls.Add(Me.txtDebtAllowanceStatus)
        Me.tabDetails.Controls.Add(Me.txtAccountStatus)
        Me.tabDetails.Controls.Add(Me.lblAccountStatus)
        Me.tabDetails.Controls.Add(Me.TortenixPayerSummary1)
        Me.tabDetails.Controls.Add(Me.txtAddress)
        Me.tabDetails.Controls.Add(Me.txtMobTelNo)
        Me.tabDetails.Controls.Add(Me.lblMobTelNo)
        Me.tabDetails.Controls.Add(Me.txtEmail)
        Me.tabDetails.Controls.Add(Me.txtFaxNo)
        Me.tabDetails.Controls.Add(Me.txtHomeTelNo)
        Me.tabDetails.Controls.Add(Me.lblEmail)
        Me.tabDetails.Controls.Add(Me.lblFaxNo)
        Me.tabDetails.Controls.Add(Me.lblHomeTelNo)
        Me.tabDetails.Controls.Add(Me.lblAddress)
        Me.tabDetails.Location = New System.Drawing.Point(1, 23)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Size = New System.Drawing.Size(975, 465)
        '
        'txtBusinessNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtBusinessNo, Tortenix.CoreV4.EnableType.Blue)
        Me.txtBusinessNo.Location = New System.Drawing.Point(107, 223)
        Me.txtBusinessNo.Name = "txtBusinessNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtBusinessNo, 2)
        Me.txtBusinessNo.Size = New System.Drawing.Size(150, 21)
        Me.txtBusinessNo.TabIndex = 98
        UltraToolTipInfo24.ToolTipText = "Enter the Payers Fax Number"
        UltraToolTipInfo24.ToolTipTitle = "Fax No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBusinessNo, UltraToolTipInfo24)
        '
        'UltraLabel3
        '
        Appearance87.BackColor = System.Drawing.Color.Transparent
        Appearance87.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance87
        Me.UltraLabel3.Location = New System.Drawing.Point(19, 226)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(81, 23)
        Me.UltraLabel3.TabIndex = 97
        Me.UltraLabel3.Text = "Business No:"
        UltraToolTipInfo1.ToolTipText = "Enter the Payers Fax Number"
        UltraToolTipInfo1.ToolTipTitle = "Fax No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel3, UltraToolTipInfo1)
        '
        'gbxContactDetails
        '
        Me.gbxContactDetails.Controls.Add(Me.txtThirdContact)
        Me.gbxContactDetails.Controls.Add(Me.lblThirdContact)
        Me.gbxContactDetails.Controls.Add(Me.txtPrimaryContact)
        Me.gbxContactDetails.Controls.Add(Me.txtSecondaryContact)
        Me.gbxContactDetails.Controls.Add(Me.lblSecondaryContact)
        Me.gbxContactDetails.Controls.Add(Me.lblPrimaryContact)
        Me.gbxContactDetails.Location = New System.Drawing.Point(9, 333)
        Me.gbxContactDetails.Name = "gbxContactDetails"
        Me.gbxContactDetails.Size = New System.Drawing.Size(346, 123)
        Me.gbxContactDetails.TabIndex = 96
        Me.gbxContactDetails.Text = "Contact Details"
        UltraToolTipInfo2.ToolTipText = "Enter School Contact Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxContactDetails, UltraToolTipInfo2)
        '
        'txtThirdContact
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        EditorButton1.Appearance = Appearance4
        EditorButton1.Key = "Edit"
        Appearance5.Image = My.Resources.Resources.Delete16
        EditorButton2.Appearance = Appearance5
        EditorButton2.Key = "Delete"
        Me.txtThirdContact.ButtonsRight.Add(EditorButton1)
        Me.txtThirdContact.ButtonsRight.Add(EditorButton2)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtThirdContact, Tortenix.CoreV4.EnableType.Blue)
        Me.txtThirdContact.Location = New System.Drawing.Point(144, 84)
        Me.txtThirdContact.Name = "txtThirdContact"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtThirdContact, 2)
        Me.txtThirdContact.ReadOnly = True
        Me.txtThirdContact.Size = New System.Drawing.Size(195, 21)
        Me.txtThirdContact.TabIndex = 6
        Me.txtThirdContact.Text = "UltraTextEditor"
        UltraToolTipInfo12.ToolTipText = "Enter third contact details for this school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtThirdContact, UltraToolTipInfo12)
        '
        'lblThirdContact
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.lblThirdContact.Appearance = Appearance14
        Me.lblThirdContact.Location = New System.Drawing.Point(12, 86)
        Me.lblThirdContact.Name = "lblThirdContact"
        Me.lblThirdContact.Size = New System.Drawing.Size(126, 23)
        Me.lblThirdContact.TabIndex = 5
        Me.lblThirdContact.Text = "Third Contact:"
        UltraToolTipInfo18.ToolTipTextFormatted = "Type the name of the Schools Third Contact. You can add a&edsp;<br/>first name, mid" & _
            "dle name and last<br/>&edsp;name.&edsp;"
        UltraToolTipInfo18.ToolTipTitle = "Parent Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblThirdContact, UltraToolTipInfo18)
        '
        'txtPrimaryContact
        '
        Appearance13.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        EditorButton4.Appearance = Appearance13
        EditorButton4.Key = "Edit"
        Appearance24.Image = My.Resources.Resources.Delete16
        EditorButton3.Appearance = Appearance24
        EditorButton3.Key = "Delete"
        Me.txtPrimaryContact.ButtonsRight.Add(EditorButton4)
        Me.txtPrimaryContact.ButtonsRight.Add(EditorButton3)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPrimaryContact, Tortenix.CoreV4.EnableType.Blue)
        Me.txtPrimaryContact.Location = New System.Drawing.Point(144, 25)
        Me.txtPrimaryContact.Name = "txtPrimaryContact"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPrimaryContact, 2)
        Me.txtPrimaryContact.ReadOnly = True
        Me.txtPrimaryContact.Size = New System.Drawing.Size(195, 21)
        Me.txtPrimaryContact.TabIndex = 4
        Me.txtPrimaryContact.Text = "UltraTextEditor1"
        UltraToolTipInfo31.ToolTipText = "Enter the primary contact details for this school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPrimaryContact, UltraToolTipInfo31)
        '
        'txtSecondaryContact
        '
        Appearance38.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        EditorButton5.Appearance = Appearance38
        EditorButton5.Key = "Edit"
        Appearance50.Image = My.Resources.Resources.Delete16
        EditorButton6.Appearance = Appearance50
        EditorButton6.Key = "Delete"
        Me.txtSecondaryContact.ButtonsRight.Add(EditorButton5)
        Me.txtSecondaryContact.ButtonsRight.Add(EditorButton6)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSecondaryContact, Tortenix.CoreV4.EnableType.Blue)
        Me.txtSecondaryContact.Location = New System.Drawing.Point(144, 55)
        Me.txtSecondaryContact.Name = "txtSecondaryContact"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSecondaryContact, 2)
        Me.txtSecondaryContact.ReadOnly = True
        Me.txtSecondaryContact.Size = New System.Drawing.Size(195, 21)
        Me.txtSecondaryContact.TabIndex = 3
        Me.txtSecondaryContact.Text = "UltraTextEditor1"
        UltraToolTipInfo32.ToolTipText = "Enter Secondary contact details for this school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSecondaryContact, UltraToolTipInfo32)
        '
        'lblSecondaryContact
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.lblSecondaryContact.Appearance = Appearance9
        Me.lblSecondaryContact.Location = New System.Drawing.Point(12, 57)
        Me.lblSecondaryContact.Name = "lblSecondaryContact"
        Me.lblSecondaryContact.Size = New System.Drawing.Size(126, 23)
        Me.lblSecondaryContact.TabIndex = 1
        Me.lblSecondaryContact.Text = "Secondary Contact:"
        UltraToolTipInfo33.ToolTipTextFormatted = "Type the name of the Schools Secondary Contact. You can add a&edsp;<br/>first name, " & _
            "middle name and last<br/>&edsp;name.&edsp;"
        UltraToolTipInfo33.ToolTipTitle = "Parent Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSecondaryContact, UltraToolTipInfo33)
        '
        'lblPrimaryContact
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.lblPrimaryContact.Appearance = Appearance7
        Me.lblPrimaryContact.Location = New System.Drawing.Point(12, 28)
        Me.lblPrimaryContact.Name = "lblPrimaryContact"
        Me.lblPrimaryContact.Size = New System.Drawing.Size(126, 23)
        Me.lblPrimaryContact.TabIndex = 0
        Me.lblPrimaryContact.Text = "Primary Contact:"
        UltraToolTipInfo34.ToolTipTextFormatted = "Type the name of the School Primary Contact. You can add a&edsp;<br/>first name, m" & _
            "iddle name and last<br/>&edsp;name."
        UltraToolTipInfo34.ToolTipTitle = "Parent Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPrimaryContact, UltraToolTipInfo34)
        '
        'UltraLabel2
        '
        Appearance51.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance51
        Me.UltraLabel2.Location = New System.Drawing.Point(3, 310)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 95
        Me.UltraLabel2.Text = "Direct Debit:"
        '
        'UltraLabel1
        '
        Appearance52.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance52
        Me.UltraLabel1.Location = New System.Drawing.Point(3, 285)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 94
        Me.UltraLabel1.Text = "Debt Agreement:"
        '
        'txtDirectDebitStatus
        '
        Me.txtDirectDebitStatus.Location = New System.Drawing.Point(110, 310)
        Me.txtDirectDebitStatus.Name = "txtDirectDebitStatus"
        Me.txtDirectDebitStatus.Size = New System.Drawing.Size(131, 23)
        Me.txtDirectDebitStatus.TabIndex = 93
        Me.txtDirectDebitStatus.Text = "DirectDebitStatus"
        '
        'txtDebtAllowanceStatus
        '
        Me.txtDebtAllowanceStatus.Location = New System.Drawing.Point(110, 285)
        Me.txtDebtAllowanceStatus.Name = "txtDebtAllowanceStatus"
        Me.txtDebtAllowanceStatus.Size = New System.Drawing.Size(131, 23)
        Me.txtDebtAllowanceStatus.TabIndex = 92
        Me.txtDebtAllowanceStatus.Text = "DebtAllowanceStatus"
        '
        'txtAccountStatus
        '
        Me.txtAccountStatus.Location = New System.Drawing.Point(110, 260)
        Me.txtAccountStatus.Name = "txtAccountStatus"
        Me.txtAccountStatus.Size = New System.Drawing.Size(131, 23)
        Me.txtAccountStatus.TabIndex = 91
        Me.txtAccountStatus.Text = "AccountStatus"
        '
        'lblAccountStatus
        '
        Appearance44.TextHAlignAsString = "Right"
        Me.lblAccountStatus.Appearance = Appearance44
        Me.lblAccountStatus.Location = New System.Drawing.Point(3, 260)
        Me.lblAccountStatus.Name = "lblAccountStatus"
        Me.lblAccountStatus.Size = New System.Drawing.Size(100, 23)
        Me.lblAccountStatus.TabIndex = 90
        Me.lblAccountStatus.Text = "Account Status:"
        '
        'TortenixPayerSummary1
        '
        Me.TortenixPayerSummary1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TortenixPayerSummary1.AutoScroll = True
        Me.TortenixPayerSummary1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixPayerSummary1.Location = New System.Drawing.Point(356, 7)
        Me.TortenixPayerSummary1.Name = "TortenixPayerSummary1"
        Me.TortenixPayerSummary1.Size = New System.Drawing.Size(605, 453)
        Me.TortenixPayerSummary1.TabIndex = 89
        '
        'txtAddress
        '
        Me.txtAddress.AddressLine1 = Nothing
        Me.txtAddress.AddressLine2 = Nothing
        Me.txtAddress.BackColor = System.Drawing.Color.Transparent
        Me.txtAddress.Country = "United Kingdom"
        Me.txtAddress.County = Nothing
        Me.txtAddress.Location = New System.Drawing.Point(107, 8)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.PostCode = Nothing
        Me.txtAddress.Size = New System.Drawing.Size(248, 96)
        Me.txtAddress.TabIndex = 4
        Me.txtAddress.Town = Nothing
        UltraToolTipInfo36.ToolTipText = "Enter Payer Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAddress, UltraToolTipInfo36)
        '
        'txtMobTelNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMobTelNo, Tortenix.CoreV4.EnableType.Blue)
        Me.txtMobTelNo.Location = New System.Drawing.Point(107, 166)
        Me.txtMobTelNo.Name = "txtMobTelNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMobTelNo, 2)
        Me.txtMobTelNo.Size = New System.Drawing.Size(150, 21)
        Me.txtMobTelNo.TabIndex = 7
        UltraToolTipInfo40.ToolTipText = "Enter the Payers Mobile Number"
        UltraToolTipInfo40.ToolTipTitle = "Mobile No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMobTelNo, UltraToolTipInfo40)
        '
        'lblMobTelNo
        '
        Appearance83.BackColor = System.Drawing.Color.Transparent
        Appearance83.TextHAlignAsString = "Right"
        Me.lblMobTelNo.Appearance = Appearance83
        Me.lblMobTelNo.Location = New System.Drawing.Point(21, 171)
        Me.lblMobTelNo.Name = "lblMobTelNo"
        Me.lblMobTelNo.Size = New System.Drawing.Size(79, 23)
        Me.lblMobTelNo.TabIndex = 0
        Me.lblMobTelNo.Text = "Mob Tel No:"
        UltraToolTipInfo41.ToolTipText = "Enter the Payers Mobile Number"
        UltraToolTipInfo41.ToolTipTitle = "Mobile No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblMobTelNo, UltraToolTipInfo41)
        '
        'txtEmail
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEmail, Tortenix.CoreV4.EnableType.Blue)
        Me.txtEmail.Location = New System.Drawing.Point(107, 109)
        Me.txtEmail.Name = "txtEmail"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEmail, 2)
        Me.txtEmail.Size = New System.Drawing.Size(224, 21)
        Me.txtEmail.TabIndex = 5
        UltraToolTipInfo42.ToolTipText = "Enter the Payers Email Address"
        UltraToolTipInfo42.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmail, UltraToolTipInfo42)
        '
        'txtFaxNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtFaxNo, Tortenix.CoreV4.EnableType.Blue)
        Me.txtFaxNo.Location = New System.Drawing.Point(107, 194)
        Me.txtFaxNo.Name = "txtFaxNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtFaxNo, 2)
        Me.txtFaxNo.Size = New System.Drawing.Size(150, 21)
        Me.txtFaxNo.TabIndex = 8
        UltraToolTipInfo52.ToolTipText = "Enter the Payers Fax Number"
        UltraToolTipInfo52.ToolTipTitle = "Fax No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFaxNo, UltraToolTipInfo52)
        '
        'txtHomeTelNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtHomeTelNo, Tortenix.CoreV4.EnableType.Blue)
        Me.txtHomeTelNo.Location = New System.Drawing.Point(107, 137)
        Me.txtHomeTelNo.Name = "txtHomeTelNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtHomeTelNo, 2)
        Me.txtHomeTelNo.Size = New System.Drawing.Size(150, 21)
        Me.txtHomeTelNo.TabIndex = 6
        UltraToolTipInfo53.ToolTipText = "Enter the Payers Home Telephone Number"
        UltraToolTipInfo53.ToolTipTitle = "Home Tel No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtHomeTelNo, UltraToolTipInfo53)
        '
        'lblEmail
        '
        Appearance40.BackColor = System.Drawing.Color.Transparent
        Appearance40.TextHAlignAsString = "Right"
        Me.lblEmail.Appearance = Appearance40
        Me.lblEmail.Location = New System.Drawing.Point(21, 113)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(79, 23)
        Me.lblEmail.TabIndex = 0
        Me.lblEmail.Text = "Email:"
        UltraToolTipInfo54.ToolTipText = "Enter the Payers Email Address"
        UltraToolTipInfo54.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblEmail, UltraToolTipInfo54)
        '
        'lblFaxNo
        '
        Appearance37.BackColor = System.Drawing.Color.Transparent
        Appearance37.TextHAlignAsString = "Right"
        Me.lblFaxNo.Appearance = Appearance37
        Me.lblFaxNo.Location = New System.Drawing.Point(19, 198)
        Me.lblFaxNo.Name = "lblFaxNo"
        Me.lblFaxNo.Size = New System.Drawing.Size(81, 23)
        Me.lblFaxNo.TabIndex = 0
        Me.lblFaxNo.Text = "Fax No:"
        UltraToolTipInfo55.ToolTipText = "Enter the Payers Fax Number"
        UltraToolTipInfo55.ToolTipTitle = "Fax No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblFaxNo, UltraToolTipInfo55)
        '
        'lblHomeTelNo
        '
        Appearance43.BackColor = System.Drawing.Color.Transparent
        Appearance43.TextHAlignAsString = "Right"
        Me.lblHomeTelNo.Appearance = Appearance43
        Me.lblHomeTelNo.Location = New System.Drawing.Point(21, 141)
        Me.lblHomeTelNo.Name = "lblHomeTelNo"
        Me.lblHomeTelNo.Size = New System.Drawing.Size(79, 23)
        Me.lblHomeTelNo.TabIndex = 0
        Me.lblHomeTelNo.Text = "Home Tel No:"
        UltraToolTipInfo56.ToolTipText = "Enter the Payers Home Telephone Number"
        UltraToolTipInfo56.ToolTipTitle = "Home Tel No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblHomeTelNo, UltraToolTipInfo56)
        '
        'lblAddress
        '
        Appearance45.BackColor = System.Drawing.Color.Transparent
        Appearance45.TextHAlignAsString = "Right"
        Me.lblAddress.Appearance = Appearance45
        Me.lblAddress.Location = New System.Drawing.Point(27, 8)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(73, 23)
        Me.lblAddress.TabIndex = 0
        Me.lblAddress.Text = "Address:"
        UltraToolTipInfo63.ToolTipText = "Enter the Payers Address"
        UltraToolTipInfo63.ToolTipTitle = "Payers Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblAddress, UltraToolTipInfo63)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.dgPupils)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(975, 465)
        '
        'dgPupils
        '
        Me.dgPupils.DataSource = Me.bsPupilLookup
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgPupils.DisplayLayout.Appearance = Appearance21
        Me.dgPupils.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn9.Header.VisiblePosition = 0
        UltraGridColumn9.Hidden = True
        UltraGridColumn43.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn43.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn43.Header.VisiblePosition = 2
        UltraGridColumn43.Width = 274
        UltraGridColumn44.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn44.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn44.Header.VisiblePosition = 1
        UltraGridColumn44.Width = 275
        UltraGridColumn45.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn45.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn45.Header.VisiblePosition = 4
        UltraGridColumn45.Width = 133
        UltraGridColumn41.Header.VisiblePosition = 5
        UltraGridColumn41.Hidden = True
        UltraGridColumn46.Header.VisiblePosition = 6
        UltraGridColumn46.Hidden = True
        UltraGridColumn47.Header.VisiblePosition = 7
        UltraGridColumn47.Hidden = True
        UltraGridColumn48.Header.VisiblePosition = 8
        UltraGridColumn48.Hidden = True
        UltraGridColumn49.Header.VisiblePosition = 9
        UltraGridColumn49.Hidden = True
        UltraGridColumn50.Header.VisiblePosition = 10
        UltraGridColumn50.Hidden = True
        UltraGridColumn51.Header.VisiblePosition = 11
        UltraGridColumn51.Hidden = True
        UltraGridColumn402.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn402.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn402.Header.Caption = "School"
        UltraGridColumn402.Header.VisiblePosition = 3
        UltraGridColumn402.Width = 274
        UltraGridColumn32.Header.VisiblePosition = 12
        UltraGridColumn32.Hidden = True
        UltraGridColumn32.Width = 61
        UltraGridColumn9A.Header.VisiblePosition = 13
        UltraGridColumn9A.Hidden = True
        UltraGridColumn9A.Width = 65
        UltraGridColumn10.Header.VisiblePosition = 14
        UltraGridColumn10.Hidden = True
        UltraGridColumn10.Width = 82
        UltraGridColumn11.Header.VisiblePosition = 15
        UltraGridColumn11.Hidden = True
        UltraGridColumn11.Width = 87
        UltraGridColumn12.Header.VisiblePosition = 16
        UltraGridColumn12.Hidden = True
        UltraGridColumn12.Width = 139
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn9, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn41, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn402, UltraGridColumn32, UltraGridColumn9A, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12})
        Me.dgPupils.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgPupils.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgPupils.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance241.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance241.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance241.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance241.BorderColor = System.Drawing.SystemColors.Window
        Me.dgPupils.DisplayLayout.GroupByBox.Appearance = Appearance241
        Appearance184.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgPupils.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance184
        Me.dgPupils.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance211.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance211.BackColor2 = System.Drawing.SystemColors.Control
        Appearance211.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance211.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgPupils.DisplayLayout.GroupByBox.PromptAppearance = Appearance211
        Me.dgPupils.DisplayLayout.MaxColScrollRegions = 1
        Me.dgPupils.DisplayLayout.MaxRowScrollRegions = 1
        Appearance191.BackColor = System.Drawing.SystemColors.Window
        Appearance191.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgPupils.DisplayLayout.Override.ActiveCellAppearance = Appearance191
        Appearance179.BackColor = System.Drawing.SystemColors.Highlight
        Appearance179.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgPupils.DisplayLayout.Override.ActiveRowAppearance = Appearance179
        Me.dgPupils.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgPupils.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance205.BackColor = System.Drawing.SystemColors.Window
        Me.dgPupils.DisplayLayout.Override.CardAreaAppearance = Appearance205
        Appearance207.BorderColor = System.Drawing.Color.Silver
        Appearance207.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgPupils.DisplayLayout.Override.CellAppearance = Appearance207
        Me.dgPupils.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgPupils.DisplayLayout.Override.CellPadding = 0
        Appearance27.BackColor = System.Drawing.SystemColors.Control
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.dgPupils.DisplayLayout.Override.GroupByRowAppearance = Appearance27
        Appearance237.TextHAlignAsString = "Left"
        Me.dgPupils.DisplayLayout.Override.HeaderAppearance = Appearance237
        Me.dgPupils.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgPupils.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance242.BackColor = System.Drawing.SystemColors.Window
        Appearance242.BorderColor = System.Drawing.Color.Silver
        Me.dgPupils.DisplayLayout.Override.RowAppearance = Appearance242
        Me.dgPupils.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21A.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgPupils.DisplayLayout.Override.TemplateAddRowAppearance = Appearance21A
        Me.dgPupils.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgPupils.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgPupils.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
        Me.dgPupils.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPupils.Location = New System.Drawing.Point(0, 0)
        Me.dgPupils.Name = "dgPupils"
        Me.dgPupils.Size = New System.Drawing.Size(975, 465)
        Me.dgPupils.TabIndex = 0
        '
        'bsPupilLookup
        '
        Me.bsPupilLookup.DataSource = GetType(Tortenix.DataObject.dtoPupilLookup)
        '
        'tabLedger
        '
        Me.tabLedger.Controls.Add(Me.TortenixLedger1)
        Me.tabLedger.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabLedger.Name = "tabLedger"
        Me.tabLedger.Size = New System.Drawing.Size(975, 465)
        '
        'TortenixLedger1
        '
        Me.TortenixLedger1.AllocationType = 0
        Me.TortenixLedger1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixLedger1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixLedger1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixLedger1.Name = "TortenixLedger1"
        Me.TortenixLedger1.Size = New System.Drawing.Size(975, 465)
        Me.TortenixLedger1.TabIndex = 0
        '
        'tabAdjustBilling
        '
        Me.tabAdjustBilling.Controls.Add(Me.TortenixDebtorBillingAdjustment1)
        Me.tabAdjustBilling.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabAdjustBilling.Name = "tabAdjustBilling"
        Me.tabAdjustBilling.Size = New System.Drawing.Size(975, 465)
        '
        'TortenixDebtorBillingAdjustment1
        '
        Me.TortenixDebtorBillingAdjustment1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixDebtorBillingAdjustment1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixDebtorBillingAdjustment1.Name = "TortenixDebtorBillingAdjustment1"
        Me.TortenixDebtorBillingAdjustment1.Size = New System.Drawing.Size(975, 465)
        Me.TortenixDebtorBillingAdjustment1.TabIndex = 0
        '
        'tabRemissions
        '
        Me.tabRemissions.Controls.Add(Me.btnDuplicateRemission)
        Me.tabRemissions.Controls.Add(Me.chkSubscription)
        Me.tabRemissions.Controls.Add(Me.dtpSubscription)
        Me.tabRemissions.Controls.Add(Me.cbxSubscription)
        Me.tabRemissions.Controls.Add(Me.chkResourceHire)
        Me.tabRemissions.Controls.Add(Me.chkGroup)
        Me.tabRemissions.Controls.Add(Me.chkCentre)
        Me.tabRemissions.Controls.Add(Me.chkSchool)
        Me.tabRemissions.Controls.Add(Me.dtpCentre)
        Me.tabRemissions.Controls.Add(Me.dtpGroup)
        Me.tabRemissions.Controls.Add(Me.dtpResourceHire)
        Me.tabRemissions.Controls.Add(Me.dtpSchool)
        Me.tabRemissions.Controls.Add(Me.cbxResourceHire)
        Me.tabRemissions.Controls.Add(Me.cbxGroup)
        Me.tabRemissions.Controls.Add(Me.cbxCentre)
        Me.tabRemissions.Controls.Add(Me.cbxSchool)
        Me.tabRemissions.Controls.Add(Me.lblLastChecked)
        Me.tabRemissions.Controls.Add(Me.lblRemission)
        Me.tabRemissions.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabRemissions.Name = "tabRemissions"
        Me.tabRemissions.Size = New System.Drawing.Size(975, 465)
        '
        'btnDuplicateRemission
        '
        Me.btnDuplicateRemission.Location = New System.Drawing.Point(606, 53)
        Me.btnDuplicateRemission.Name = "btnDuplicateRemission"
        Me.btnDuplicateRemission.Size = New System.Drawing.Size(143, 23)
        Me.InboxControlStyler1.SetStyleSettings(Me.btnDuplicateRemission, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.btnDuplicateRemission.TabIndex = 17
        Me.btnDuplicateRemission.Text = "Duplicate Remission"
        Me.btnDuplicateRemission.UseVisualStyleBackColor = True
        '
        'chkSubscription
        '
        Appearance35.BackColor = System.Drawing.Color.Transparent
        Me.chkSubscription.Appearance = Appearance35
        Me.chkSubscription.BackColor = System.Drawing.Color.Transparent
        Me.chkSubscription.BackColorInternal = System.Drawing.Color.Black
        Me.chkSubscription.Location = New System.Drawing.Point(57, 220)
        Me.chkSubscription.Name = "chkSubscription"
        Me.chkSubscription.Size = New System.Drawing.Size(120, 20)
        Me.chkSubscription.TabIndex = 7
        Me.chkSubscription.Text = "Subscriptions"
        UltraToolTipInfo71.ToolTipText = "Tick this box to apply a Subscription Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSubscription, UltraToolTipInfo71)
        '
        'dtpSubscription
        '
        Me.dtpSubscription.DateTime = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpSubscription.Location = New System.Drawing.Point(401, 220)
        Me.dtpSubscription.Name = "dtpSubscription"
        Me.dtpSubscription.Size = New System.Drawing.Size(144, 21)
        Me.dtpSubscription.TabIndex = 17
        Me.dtpSubscription.Value = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpSubscription.Visible = False
        '
        'cbxSubscription
        '
        Me.cbxSubscription.LimitToList = True
        Me.cbxSubscription.Location = New System.Drawing.Point(183, 218)
        Me.cbxSubscription.Name = "cbxSubscription"
        Me.cbxSubscription.Size = New System.Drawing.Size(193, 22)
        Me.cbxSubscription.TabIndex = 12
        Me.cbxSubscription.Visible = False
        '
        'chkResourceHire
        '
        Appearance36.BackColor = System.Drawing.Color.Transparent
        Me.chkResourceHire.Appearance = Appearance36
        Me.chkResourceHire.BackColor = System.Drawing.Color.Transparent
        Me.chkResourceHire.BackColorInternal = System.Drawing.Color.Black
        Me.chkResourceHire.Location = New System.Drawing.Point(57, 178)
        Me.chkResourceHire.Name = "chkResourceHire"
        Me.chkResourceHire.Size = New System.Drawing.Size(120, 20)
        Me.chkResourceHire.TabIndex = 6
        Me.chkResourceHire.Text = "Resource Hire"
        UltraToolTipInfo46.ToolTipText = "Tick this box to apply an Instrument-Hire Remission"
        UltraToolTipInfo46.ToolTipTitle = "Instrument-Hire Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkResourceHire, UltraToolTipInfo46)
        '
        'chkGroup
        '
        Appearance48.BackColor = System.Drawing.Color.Transparent
        Me.chkGroup.Appearance = Appearance48
        Me.chkGroup.BackColor = System.Drawing.Color.Transparent
        Me.chkGroup.BackColorInternal = System.Drawing.Color.Black
        Me.chkGroup.Location = New System.Drawing.Point(57, 137)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.Size = New System.Drawing.Size(120, 20)
        Me.chkGroup.TabIndex = 5
        Me.chkGroup.Text = "Group"
        UltraToolTipInfo57.ToolTipText = "Tick this box to apply a Group-based Remission"
        UltraToolTipInfo57.ToolTipTitle = "Group Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGroup, UltraToolTipInfo57)
        '
        'chkCentre
        '
        Appearance49.BackColor = System.Drawing.Color.Transparent
        Me.chkCentre.Appearance = Appearance49
        Me.chkCentre.BackColor = System.Drawing.Color.Transparent
        Me.chkCentre.BackColorInternal = System.Drawing.Color.Black
        Me.chkCentre.Location = New System.Drawing.Point(57, 96)
        Me.chkCentre.Name = "chkCentre"
        Me.chkCentre.Size = New System.Drawing.Size(120, 20)
        Me.chkCentre.TabIndex = 4
        Me.chkCentre.Text = "Centre"
        UltraToolTipInfo61.ToolTipText = "Tick this box to apply a Centre-based Remission"
        UltraToolTipInfo61.ToolTipTitle = "Centre Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCentre, UltraToolTipInfo61)
        '
        'chkSchool
        '
        Appearance53.BackColor = System.Drawing.Color.Transparent
        Me.chkSchool.Appearance = Appearance53
        Me.chkSchool.BackColor = System.Drawing.Color.Transparent
        Me.chkSchool.BackColorInternal = System.Drawing.Color.Black
        Me.chkSchool.Location = New System.Drawing.Point(57, 55)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(120, 20)
        Me.chkSchool.TabIndex = 3
        Me.chkSchool.Text = "School"
        UltraToolTipInfo67.ToolTipText = "Tick this box to apply a School-based Remission"
        UltraToolTipInfo67.ToolTipTitle = "School Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, UltraToolTipInfo67)
        '
        'dtpCentre
        '
        Me.dtpCentre.DateTime = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpCentre.Location = New System.Drawing.Point(401, 96)
        Me.dtpCentre.Name = "dtpCentre"
        Me.dtpCentre.Size = New System.Drawing.Size(144, 21)
        Me.dtpCentre.TabIndex = 14
        Me.dtpCentre.Value = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpCentre.Visible = False
        '
        'dtpGroup
        '
        Me.dtpGroup.DateTime = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpGroup.Location = New System.Drawing.Point(401, 137)
        Me.dtpGroup.Name = "dtpGroup"
        Me.dtpGroup.Size = New System.Drawing.Size(144, 21)
        Me.dtpGroup.TabIndex = 15
        Me.dtpGroup.Value = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpGroup.Visible = False
        '
        'dtpResourceHire
        '
        Me.dtpResourceHire.DateTime = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpResourceHire.Location = New System.Drawing.Point(401, 178)
        Me.dtpResourceHire.Name = "dtpResourceHire"
        Me.dtpResourceHire.Size = New System.Drawing.Size(144, 21)
        Me.dtpResourceHire.TabIndex = 16
        Me.dtpResourceHire.Value = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpResourceHire.Visible = False
        '
        'dtpSchool
        '
        Me.dtpSchool.DateTime = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpSchool.Location = New System.Drawing.Point(401, 55)
        Me.dtpSchool.Name = "dtpSchool"
        Me.dtpSchool.Size = New System.Drawing.Size(144, 21)
        Me.dtpSchool.TabIndex = 13
        Me.dtpSchool.Value = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpSchool.Visible = False
        '
        'cbxResourceHire
        '
        Me.cbxResourceHire.LimitToList = True
        Me.cbxResourceHire.Location = New System.Drawing.Point(183, 176)
        Me.cbxResourceHire.Name = "cbxResourceHire"
        Me.cbxResourceHire.Size = New System.Drawing.Size(193, 22)
        Me.cbxResourceHire.TabIndex = 11
        Me.cbxResourceHire.Visible = False
        '
        'cbxGroup
        '
        Me.cbxGroup.LimitToList = True
        Me.cbxGroup.Location = New System.Drawing.Point(183, 135)
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(193, 22)
        Me.cbxGroup.TabIndex = 10
        Me.cbxGroup.Visible = False
        '
        'cbxCentre
        '
        Me.cbxCentre.LimitToList = True
        Me.cbxCentre.Location = New System.Drawing.Point(183, 94)
        Me.cbxCentre.Name = "cbxCentre"
        Me.cbxCentre.Size = New System.Drawing.Size(193, 22)
        Me.cbxCentre.TabIndex = 9
        Me.cbxCentre.Visible = False
        '
        'cbxSchool
        '
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(183, 53)
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(193, 22)
        Me.cbxSchool.TabIndex = 8
        Me.cbxSchool.Visible = False
        '
        'lblLastChecked
        '
        Appearance54.BackColor = System.Drawing.Color.Transparent
        Appearance54.TextHAlignAsString = "Center"
        Me.lblLastChecked.Appearance = Appearance54
        Me.lblLastChecked.Location = New System.Drawing.Point(401, 26)
        Me.lblLastChecked.Name = "lblLastChecked"
        Me.lblLastChecked.Size = New System.Drawing.Size(144, 23)
        Me.lblLastChecked.TabIndex = 12
        Me.lblLastChecked.Text = "Last Checked"
        '
        'lblRemission
        '
        Appearance55.BackColor = System.Drawing.Color.Transparent
        Appearance55.TextHAlignAsString = "Center"
        Me.lblRemission.Appearance = Appearance55
        Me.lblRemission.Location = New System.Drawing.Point(183, 26)
        Me.lblRemission.Name = "lblRemission"
        Me.lblRemission.Size = New System.Drawing.Size(193, 23)
        Me.lblRemission.TabIndex = 13
        Me.lblRemission.Text = "Remission"
        '
        'tabNotes
        '
        Me.tabNotes.Controls.Add(Me.txtNotes)
        Me.tabNotes.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabNotes.Name = "tabNotes"
        Me.tabNotes.Size = New System.Drawing.Size(975, 465)
        '
        'txtNotes
        '
        Me.txtNotes.AutoFitPastedImages = False
        Me.txtNotes.DegradePastedImages = False
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(0, 0)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.PlainText = ""
        Me.txtNotes.RTFText = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Microsoft Sans Se" & _
    "rif Western;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\sl240\slmult1\lang2057\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtNotes.Size = New System.Drawing.Size(975, 465)
        Me.txtNotes.SpellCheckingMode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.PerForm
        Me.txtNotes.TabIndex = 0
        '
        'tabCorrespondance
        '
        Me.tabCorrespondance.Controls.Add(Me.TortenixCustomerNotes1)
        Me.tabCorrespondance.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabCorrespondance.Name = "tabCorrespondance"
        Me.tabCorrespondance.Size = New System.Drawing.Size(975, 465)
        '
        'TortenixCustomerNotes1
        '
        Me.TortenixCustomerNotes1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixCustomerNotes1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixCustomerNotes1.Name = "TortenixCustomerNotes1"
        Me.TortenixCustomerNotes1.Size = New System.Drawing.Size(975, 465)
        Me.TortenixCustomerNotes1.TabIndex = 0
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.TortenixUserPublishProfile1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(975, 465)
        '
        'TortenixUserPublishProfile1
        '
        Me.TortenixUserPublishProfile1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixUserPublishProfile1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixUserPublishProfile1.Name = "TortenixUserPublishProfile1"
        Me.TortenixUserPublishProfile1.Size = New System.Drawing.Size(975, 465)
        Me.TortenixUserPublishProfile1.TabIndex = 0
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.gbxGA1)
        Me.UltraTabPageControl1.Controls.Add(Me.chkGAEnable)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(975, 465)
        '
        'gbxGA1
        '
        Me.gbxGA1.Controls.Add(Me.optGA1Status)
        Me.gbxGA1.Controls.Add(Me.lblGAName)
        Me.gbxGA1.Controls.Add(Me.txtGAName)
        Me.gbxGA1.Controls.Add(Me.lblGAAddress)
        Me.gbxGA1.Controls.Add(Me.lblGAStatus)
        Me.gbxGA1.Controls.Add(Me.dtpGAAppDate)
        Me.gbxGA1.Controls.Add(Me.UltraLabel5)
        Me.gbxGA1.Controls.Add(Me.txtGAAddres)
        Me.gbxGA1.Location = New System.Drawing.Point(54, 76)
        Me.gbxGA1.Name = "gbxGA1"
        Me.gbxGA1.Size = New System.Drawing.Size(384, 279)
        Me.gbxGA1.TabIndex = 33
        Me.gbxGA1.Text = "Gift Aid Registration 1"
        '
        'optGA1Status
        '
        Me.optGA1Status.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optGA1Status.CheckedIndex = 0
        ValueListItem1.DataValue = "N"
        ValueListItem1.DisplayText = "Not Registered"
        ValueListItem2.DataValue = "R"
        ValueListItem2.DisplayText = "Registered"
        ValueListItem3.DataValue = "E"
        ValueListItem3.DisplayText = "Excluded"
        Me.optGA1Status.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optGA1Status.ItemSpacingVertical = 5
        Me.optGA1Status.Location = New System.Drawing.Point(110, 155)
        Me.optGA1Status.Name = "optGA1Status"
        Me.optGA1Status.Size = New System.Drawing.Size(116, 65)
        Me.optGA1Status.TabIndex = 22
        Me.optGA1Status.Text = "Not Registered"
        Me.optGA1Status.Visible = False
        '
        'lblGAName
        '
        Appearance52A.BackColor = System.Drawing.Color.Transparent
        Appearance52A.TextHAlignAsString = "Right"
        Me.lblGAName.Appearance = Appearance52A
        Me.lblGAName.Location = New System.Drawing.Point(40, 26)
        Me.lblGAName.Name = "lblGAName"
        Me.lblGAName.Size = New System.Drawing.Size(62, 23)
        Me.lblGAName.TabIndex = 7
        Me.lblGAName.Text = "Name:"
        UltraToolTipInfo36A.ToolTipText = "Enter the Payers Address"
        UltraToolTipInfo36A.ToolTipTitle = "Payers Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGAName, UltraToolTipInfo36A)
        Me.lblGAName.Visible = False
        '
        'txtGAName
        '
        Me.txtGAName.AllowSwitch = False
        Me.txtGAName.BackColor = System.Drawing.Color.Transparent
        Me.PadlockExtender1.SetEnablePadlock(Me.txtGAName, Tortenix.CoreV4.EnableType.Blue)
        Me.txtGAName.FirstName = Nothing
        Me.txtGAName.LastName = Nothing
        Me.txtGAName.Location = New System.Drawing.Point(110, 24)
        Me.txtGAName.MiddleName = Nothing
        Me.txtGAName.Name = "txtGAName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtGAName, 2)
        Me.txtGAName.PupilDOBRequiredForExternalLookup = False
        Me.txtGAName.Size = New System.Drawing.Size(250, 22)
        Me.txtGAName.TabIndex = 6
        Me.txtGAName.Title = Nothing
        UltraToolTipInfo86.ToolTipTextFormatted = "Enter the name of <br/>the payer"
        UltraToolTipInfo86.ToolTipTitle = "Payer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGAName, UltraToolTipInfo86)
        Me.txtGAName.UseExternalLookup = False
        Me.txtGAName.UseTitle = True
        Me.txtGAName.Visible = False
        '
        'lblGAAddress
        '
        Appearance41.BackColor = System.Drawing.Color.Transparent
        Appearance41.TextHAlignAsString = "Right"
        Me.lblGAAddress.Appearance = Appearance41
        Me.lblGAAddress.Location = New System.Drawing.Point(29, 52)
        Me.lblGAAddress.Name = "lblGAAddress"
        Me.lblGAAddress.Size = New System.Drawing.Size(73, 23)
        Me.lblGAAddress.TabIndex = 16
        Me.lblGAAddress.Text = "Address:"
        UltraToolTipInfo40A.ToolTipText = "Enter the Payers Address"
        UltraToolTipInfo40A.ToolTipTitle = "Payers Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGAAddress, UltraToolTipInfo40A)
        Me.lblGAAddress.Visible = False
        '
        'lblGAStatus
        '
        Appearance39.BackColor = System.Drawing.Color.Transparent
        Appearance39.TextHAlignAsString = "Right"
        Me.lblGAStatus.Appearance = Appearance39
        Me.lblGAStatus.Location = New System.Drawing.Point(29, 157)
        Me.lblGAStatus.Name = "lblGAStatus"
        Me.lblGAStatus.Size = New System.Drawing.Size(73, 23)
        Me.lblGAStatus.TabIndex = 19
        Me.lblGAStatus.Text = "Status:"
        UltraToolTipInfo37.ToolTipText = "Enter the Payers Address"
        UltraToolTipInfo37.ToolTipTitle = "Payers Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGAStatus, UltraToolTipInfo37)
        Me.lblGAStatus.Visible = False
        '
        'dtpGAAppDate
        '
        Me.dtpGAAppDate.DateTime = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpGAAppDate.Location = New System.Drawing.Point(110, 232)
        Me.dtpGAAppDate.Name = "dtpGAAppDate"
        Me.dtpGAAppDate.Size = New System.Drawing.Size(100, 21)
        Me.dtpGAAppDate.TabIndex = 9
        Me.dtpGAAppDate.Value = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpGAAppDate.Visible = False
        '
        'UltraLabel5
        '
        Appearance70.BackColor = System.Drawing.Color.Transparent
        Appearance70.TextHAlignAsString = "Right"
        Me.UltraLabel5.Appearance = Appearance70
        Me.UltraLabel5.Location = New System.Drawing.Point(2, 232)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(99, 23)
        Me.UltraLabel5.TabIndex = 21
        Me.UltraLabel5.Text = "Application Date:"
        Me.UltraLabel5.Visible = False
        '
        'txtGAAddres
        '
        Me.txtGAAddres.AddressLine1 = Nothing
        Me.txtGAAddres.AddressLine2 = Nothing
        Me.txtGAAddres.BackColor = System.Drawing.Color.Transparent
        Me.txtGAAddres.Country = Nothing
        Me.txtGAAddres.County = Nothing
        Me.txtGAAddres.Location = New System.Drawing.Point(110, 52)
        Me.txtGAAddres.Name = "txtGAAddres"
        Me.txtGAAddres.PostCode = Nothing
        Me.txtGAAddres.Size = New System.Drawing.Size(248, 96)
        Me.txtGAAddres.TabIndex = 7
        Me.txtGAAddres.Town = Nothing
        Me.txtGAAddres.Visible = False
        '
        'chkGAEnable
        '
        Appearance22A.BackColor = System.Drawing.Color.Transparent
        Me.chkGAEnable.Appearance = Appearance22A
        Me.chkGAEnable.BackColor = System.Drawing.Color.Transparent
        Me.chkGAEnable.BackColorInternal = System.Drawing.Color.Black
        Me.chkGAEnable.Location = New System.Drawing.Point(54, 37)
        Me.chkGAEnable.Name = "chkGAEnable"
        Me.chkGAEnable.Size = New System.Drawing.Size(120, 20)
        Me.chkGAEnable.TabIndex = 36
        Me.chkGAEnable.Text = "Enable Gift Aid"
        UltraToolTipInfo68.ToolTipText = "Tick this box to apply a School-based Remission"
        UltraToolTipInfo68.ToolTipTitle = "School Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGAEnable, UltraToolTipInfo68)
        '
        'TortenixPupilTuitionCredit
        '
        Me.TortenixPupilTuitionCredit.Controls.Add(Me.TortenixTuitionCredits1)
        Me.TortenixPupilTuitionCredit.Location = New System.Drawing.Point(-10000, -10000)
        Me.TortenixPupilTuitionCredit.Name = "TortenixPupilTuitionCredit"
        Me.TortenixPupilTuitionCredit.Size = New System.Drawing.Size(975, 465)
        '
        'TortenixTuitionCredits1
        '
        Me.TortenixTuitionCredits1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixTuitionCredits1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixTuitionCredits1.Name = "TortenixTuitionCredits1"
        Me.TortenixTuitionCredits1.Size = New System.Drawing.Size(975, 465)
        Me.TortenixTuitionCredits1.TabIndex = 136
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.TortenixSummons1)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(975, 465)
        '
        'TortenixSummons1
        '
        Me.TortenixSummons1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixSummons1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixSummons1.Name = "TortenixSummons1"
        Me.TortenixSummons1.Size = New System.Drawing.Size(975, 465)
        Me.TortenixSummons1.TabIndex = 0
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.meDDSortCode)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel6)
        Me.UltraTabPageControl6.Controls.Add(Me.optAccountStatus)
        Me.UltraTabPageControl6.Controls.Add(Me.lblDebtorAllowanceNotes)
        Me.UltraTabPageControl6.Controls.Add(Me.txtDebtAllowanceNotes)
        Me.UltraTabPageControl6.Controls.Add(Me.btnDebtorAllowance)
        Me.UltraTabPageControl6.Controls.Add(Me.dtpDebtAllowance)
        Me.UltraTabPageControl6.Controls.Add(Me.chkDebtAllowance)
        Me.UltraTabPageControl6.Controls.Add(Me.lblStartDate)
        Me.UltraTabPageControl6.Controls.Add(Me.dtpStartDate)
        Me.UltraTabPageControl6.Controls.Add(Me.chkUseRemLet)
        Me.UltraTabPageControl6.Controls.Add(Me.chkDDEnabled)
        Me.UltraTabPageControl6.Controls.Add(Me.curDDAmount)
        Me.UltraTabPageControl6.Controls.Add(Me.lblDDAccountNo)
        Me.UltraTabPageControl6.Controls.Add(Me.txtDDRef)
        Me.UltraTabPageControl6.Controls.Add(Me.txtDDAccountName)
        Me.UltraTabPageControl6.Controls.Add(Me.lblDDRef)
        Me.UltraTabPageControl6.Controls.Add(Me.lblDDAmount)
        Me.UltraTabPageControl6.Controls.Add(Me.lblDDAccountName)
        Me.UltraTabPageControl6.Controls.Add(Me.lblDDSortcode)
        Me.UltraTabPageControl6.Controls.Add(Me.txtDDAccountNo)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(975, 465)
        '
        'meDDSortCode
        '
        Me.meDDSortCode.CausesValidation = False
        Me.meDDSortCode.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Text
        Me.meDDSortCode.InputMask = "##-##-##"
        Me.meDDSortCode.Location = New System.Drawing.Point(142, 68)
        Me.meDDSortCode.Name = "meDDSortCode"
        Me.meDDSortCode.NonAutoSizeHeight = 20
        Me.meDDSortCode.Size = New System.Drawing.Size(102, 20)
        Me.meDDSortCode.TabIndex = 125
        Me.meDDSortCode.Text = "--"
        '
        'UltraLabel6
        '
        Appearance64.BackColor = System.Drawing.Color.Transparent
        Appearance64.TextHAlignAsString = "Right"
        Me.UltraLabel6.Appearance = Appearance64
        Me.UltraLabel6.Location = New System.Drawing.Point(382, 25)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(103, 23)
        Me.UltraLabel6.TabIndex = 124
        Me.UltraLabel6.Text = "Account Status:"
        UltraToolTipInfo51.ToolTipText = "Set the Account Status"
        UltraToolTipInfo51.ToolTipTitle = "Fax No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel6, UltraToolTipInfo51)
        '
        'optAccountStatus
        '
        Me.optAccountStatus.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAccountStatus.CheckedIndex = 0
        ValueListItem4.DataValue = "N"c
        ValueListItem4.DisplayText = "Normal"
        ValueListItem5.DataValue = "H"c
        ValueListItem5.DisplayText = "Held"
        ValueListItem6.DataValue = "C"c
        ValueListItem6.DisplayText = "Closed"
        Me.optAccountStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6})
        Me.optAccountStatus.Location = New System.Drawing.Point(492, 25)
        Me.optAccountStatus.Name = "optAccountStatus"
        Me.optAccountStatus.Size = New System.Drawing.Size(234, 18)
        Me.optAccountStatus.TabIndex = 121
        Me.optAccountStatus.Text = "Normal"
        UltraToolTipInfo52A.ToolTipText = "Select the Status of the Account"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optAccountStatus, UltraToolTipInfo52A)
        '
        'lblDebtorAllowanceNotes
        '
        Appearance67.TextHAlignAsString = "Right"
        Me.lblDebtorAllowanceNotes.Appearance = Appearance67
        Me.lblDebtorAllowanceNotes.Location = New System.Drawing.Point(437, 82)
        Me.lblDebtorAllowanceNotes.Name = "lblDebtorAllowanceNotes"
        Me.lblDebtorAllowanceNotes.Size = New System.Drawing.Size(48, 23)
        Me.lblDebtorAllowanceNotes.TabIndex = 123
        Me.lblDebtorAllowanceNotes.Text = "Notes:"
        Me.lblDebtorAllowanceNotes.Visible = False
        '
        'txtDebtAllowanceNotes
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDebtAllowanceNotes, Tortenix.CoreV4.EnableType.Blue)
        Me.txtDebtAllowanceNotes.Location = New System.Drawing.Point(492, 82)
        Me.txtDebtAllowanceNotes.Multiline = True
        Me.txtDebtAllowanceNotes.Name = "txtDebtAllowanceNotes"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDebtAllowanceNotes, 2)
        Me.txtDebtAllowanceNotes.Size = New System.Drawing.Size(248, 318)
        Me.txtDebtAllowanceNotes.TabIndex = 120
        Me.txtDebtAllowanceNotes.Visible = False
        '
        'btnDebtorAllowance
        '
        Me.btnDebtorAllowance.Location = New System.Drawing.Point(629, 54)
        Me.btnDebtorAllowance.Name = "btnDebtorAllowance"
        Me.btnDebtorAllowance.Size = New System.Drawing.Size(90, 23)
        Me.btnDebtorAllowance.TabIndex = 122
        Me.btnDebtorAllowance.Text = "Print"
        Me.btnDebtorAllowance.Visible = False
        '
        'dtpDebtAllowance
        '
        Me.dtpDebtAllowance.Location = New System.Drawing.Point(520, 55)
        Me.dtpDebtAllowance.Name = "dtpDebtAllowance"
        Me.dtpDebtAllowance.Size = New System.Drawing.Size(101, 21)
        Me.dtpDebtAllowance.TabIndex = 119
        UltraToolTipInfo1A.ToolTipText = "Enter Debt Allowance Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDebtAllowance, UltraToolTipInfo1A)
        Me.dtpDebtAllowance.Visible = False
        '
        'chkDebtAllowance
        '
        Me.chkDebtAllowance.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDebtAllowance.Location = New System.Drawing.Point(401, 56)
        Me.chkDebtAllowance.Name = "chkDebtAllowance"
        Me.chkDebtAllowance.Size = New System.Drawing.Size(103, 20)
        Me.chkDebtAllowance.TabIndex = 118
        Me.chkDebtAllowance.Text = "Debt Allowance:"
        UltraToolTipInfo1B.ToolTipText = "Tick for Debt Allowance"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDebtAllowance, UltraToolTipInfo1B)
        '
        'lblStartDate
        '
        Appearance261.TextHAlignAsString = "Right"
        Me.lblStartDate.Appearance = Appearance261
        Me.lblStartDate.Location = New System.Drawing.Point(66, 299)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(69, 23)
        Me.lblStartDate.TabIndex = 117
        Me.lblStartDate.Text = "Start:"
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Location = New System.Drawing.Point(141, 296)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(103, 21)
        Me.dtpStartDate.TabIndex = 116
        '
        'chkUseRemLet
        '
        Me.chkUseRemLet.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseRemLet.Checked = True
        Me.chkUseRemLet.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseRemLet.Location = New System.Drawing.Point(219, 27)
        Me.chkUseRemLet.Name = "chkUseRemLet"
        Me.chkUseRemLet.Size = New System.Drawing.Size(131, 20)
        Me.chkUseRemLet.TabIndex = 115
        Me.chkUseRemLet.Text = "Use Reminder Letters"
        '
        'chkDDEnabled
        '
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Me.chkDDEnabled.Appearance = Appearance17
        Me.chkDDEnabled.BackColor = System.Drawing.Color.Transparent
        Me.chkDDEnabled.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDDEnabled.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDDEnabled.Checked = True
        Me.chkDDEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDDEnabled.Location = New System.Drawing.Point(41, 27)
        Me.chkDDEnabled.Name = "chkDDEnabled"
        Me.chkDDEnabled.Size = New System.Drawing.Size(119, 20)
        Me.chkDDEnabled.TabIndex = 98
        Me.chkDDEnabled.Text = "Direct Debit Payer"
        UltraToolTipInfo27.ToolTipText = "Tick this box if they will pay by Direct Debit"
        UltraToolTipInfo27.ToolTipTitle = "DD Payer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDDEnabled, UltraToolTipInfo27)
        '
        'curDDAmount
        '
        Me.curDDAmount.Location = New System.Drawing.Point(141, 251)
        Me.curDDAmount.MaskInput = "{currency:3.2:c}"
        Me.curDDAmount.Name = "curDDAmount"
        Me.curDDAmount.Size = New System.Drawing.Size(64, 21)
        Me.curDDAmount.TabIndex = 102
        UltraToolTipInfo28.ToolTipText = "Enter the Direct Debit Monetary Value"
        UltraToolTipInfo28.ToolTipTitle = "Direct Debit Value"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.curDDAmount, UltraToolTipInfo28)
        '
        'lblDDAccountNo
        '
        Appearance30.TextHAlignAsString = "Right"
        Me.lblDDAccountNo.Appearance = Appearance30
        Me.lblDDAccountNo.Location = New System.Drawing.Point(85, 114)
        Me.lblDDAccountNo.Name = "lblDDAccountNo"
        Me.lblDDAccountNo.Size = New System.Drawing.Size(50, 17)
        Me.lblDDAccountNo.TabIndex = 106
        Me.lblDDAccountNo.Text = "A/C No:"
        UltraToolTipInfo29.ToolTipText = "Enter the Payers Account Number"
        UltraToolTipInfo29.ToolTipTitle = "Account No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDDAccountNo, UltraToolTipInfo29)
        '
        'txtDDRef
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDDRef, Tortenix.CoreV4.EnableType.Blue)
        Me.txtDDRef.Location = New System.Drawing.Point(141, 206)
        Me.txtDDRef.Name = "txtDDRef"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDDRef, 2)
        Me.txtDDRef.Size = New System.Drawing.Size(209, 21)
        Me.txtDDRef.TabIndex = 103
        UltraToolTipInfo30.ToolTipText = "Enter the Direct Debit Reference Number"
        UltraToolTipInfo30.ToolTipTitle = "DD Ref No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDDRef, UltraToolTipInfo30)
        '
        'txtDDAccountName
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDDAccountName, Tortenix.CoreV4.EnableType.Blue)
        Me.txtDDAccountName.Location = New System.Drawing.Point(141, 158)
        Me.txtDDAccountName.Name = "txtDDAccountName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDDAccountName, 2)
        Me.txtDDAccountName.Size = New System.Drawing.Size(209, 21)
        Me.txtDDAccountName.TabIndex = 101
        UltraToolTipInfo31A.ToolTipText = "Enter the Payers Account Name"
        UltraToolTipInfo31A.ToolTipTitle = "Account Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDDAccountName, UltraToolTipInfo31A)
        '
        'lblDDRef
        '
        Appearance1A.TextHAlignAsString = "Right"
        Me.lblDDRef.Appearance = Appearance1A
        Me.lblDDRef.Location = New System.Drawing.Point(72, 208)
        Me.lblDDRef.Name = "lblDDRef"
        Me.lblDDRef.Size = New System.Drawing.Size(63, 15)
        Me.lblDDRef.TabIndex = 108
        Me.lblDDRef.Text = "Reference:"
        UltraToolTipInfo30A.ToolTipText = "Enter the Direct Debit Reference Number"
        UltraToolTipInfo30A.ToolTipTitle = "DD Ref No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDDRef, UltraToolTipInfo30A)
        '
        'lblDDAmount
        '
        Appearance5A.TextHAlignAsString = "Right"
        Me.lblDDAmount.Appearance = Appearance5A
        Me.lblDDAmount.Location = New System.Drawing.Point(75, 253)
        Me.lblDDAmount.Name = "lblDDAmount"
        Me.lblDDAmount.Size = New System.Drawing.Size(60, 17)
        Me.lblDDAmount.TabIndex = 104
        Me.lblDDAmount.Text = "Amount:"
        UltraToolTipInfo29A.ToolTipText = "Enter the Direct Debit Monetary Value"
        UltraToolTipInfo29A.ToolTipTitle = "Direct Debit Value"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDDAmount, UltraToolTipInfo29A)
        '
        'lblDDAccountName
        '
        Appearance9A.TextHAlignAsString = "Right"
        Me.lblDDAccountName.Appearance = Appearance9A
        Me.lblDDAccountName.Location = New System.Drawing.Point(75, 160)
        Me.lblDDAccountName.Name = "lblDDAccountName"
        Me.lblDDAccountName.Size = New System.Drawing.Size(60, 23)
        Me.lblDDAccountName.TabIndex = 105
        Me.lblDDAccountName.Text = "A/C Name:"
        UltraToolTipInfo31B.ToolTipText = "Enter the Payers Account Name"
        UltraToolTipInfo31B.ToolTipTitle = "Account Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDDAccountName, UltraToolTipInfo31B)
        '
        'lblDDSortcode
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblDDSortcode.Appearance = Appearance3
        Me.lblDDSortcode.Location = New System.Drawing.Point(75, 71)
        Me.lblDDSortcode.Name = "lblDDSortcode"
        Me.lblDDSortcode.Size = New System.Drawing.Size(60, 23)
        Me.lblDDSortcode.TabIndex = 107
        Me.lblDDSortcode.Text = "Sort Code:"
        UltraToolTipInfo1C.ToolTipText = "Enter the Payers Sort Code"
        UltraToolTipInfo1C.ToolTipTitle = "Sort Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDDSortcode, UltraToolTipInfo1C)
        '
        'txtDDAccountNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDDAccountNo, Tortenix.CoreV4.EnableType.Blue)
        Me.txtDDAccountNo.Location = New System.Drawing.Point(141, 112)
        Me.txtDDAccountNo.MaxLength = 8
        Me.txtDDAccountNo.Name = "txtDDAccountNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDDAccountNo, 2)
        Me.txtDDAccountNo.Size = New System.Drawing.Size(209, 21)
        Me.txtDDAccountNo.TabIndex = 100
        UltraToolTipInfo31C.ToolTipText = "Enter the Payers Account Number"
        UltraToolTipInfo31C.ToolTipTitle = "Account No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDDAccountNo, UltraToolTipInfo31C)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.TortenixResourceHireLoan1)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(975, 465)
        '
        'TortenixResourceHireLoan1
        '
        Me.TortenixResourceHireLoan1.CurrentHiresOnly = False
        Me.TortenixResourceHireLoan1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixResourceHireLoan1.HasChanges = False
        Me.TortenixResourceHireLoan1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixResourceHireLoan1.Name = "TortenixResourceHireLoan1"
        Me.TortenixResourceHireLoan1.Size = New System.Drawing.Size(975, 465)
        Me.TortenixResourceHireLoan1.TabIndex = 0
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.TortenixUserAccess1)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(975, 465)
        '
        'TortenixUserAccess1
        '
        Me.TortenixUserAccess1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixUserAccess1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixUserAccess1.Modified = False
        Me.TortenixUserAccess1.Name = "TortenixUserAccess1"
        Me.TortenixUserAccess1.Size = New System.Drawing.Size(975, 465)
        Me.TortenixUserAccess1.TabIndex = 0
        '
        'bsResourceHire
        '
        Me.bsResourceHire.DataSource = GetType(Tortenix.DataObject.dtoPupilResourceSummary)
        '
        'tabBillingSummary
        '
        Me.tabBillingSummary.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabBillingSummary.Name = "tabBillingSummary"
        Me.tabBillingSummary.Size = New System.Drawing.Size(901, 307)
        '
        'tabOtherInfo
        '
        Me.tabOtherInfo.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabOtherInfo.Name = "tabOtherInfo"
        Me.tabOtherInfo.Size = New System.Drawing.Size(871, 577)
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.TabControl1.Appearance = Appearance2
        Me.TabControl1.Controls.Add(Me.tabDetails)
        Me.TabControl1.Controls.Add(Me.tabLedger)
        Me.TabControl1.Controls.Add(Me.tabRemissions)
        Me.TabControl1.Controls.Add(Me.tabNotes)
        Me.TabControl1.Controls.Add(Me.tabCorrespondance)
        Me.TabControl1.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.TabControl1.Controls.Add(Me.tabAdjustBilling)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.TabControl1.Controls.Add(Me.TortenixPupilTuitionCredit)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl6)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl7)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl5)
        Me.TabControl1.Location = New System.Drawing.Point(2, 33)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.TabControl1.Size = New System.Drawing.Size(979, 491)
        Me.TabControl1.TabIndex = 0
        UltraTab13.Key = "Details"
        UltraTab13.TabPage = Me.tabDetails
        UltraTab13.Text = "Details"
        UltraTab1.Key = "Pupils"
        UltraTab1.TabPage = Me.UltraTabPageControl4
        UltraTab1.Text = "Pupils"
        UltraTab2.Key = "Ledger"
        UltraTab2.TabPage = Me.tabLedger
        UltraTab2.Text = "Ledger"
        UltraTab3.Key = "BillingAdjustment"
        UltraTab3.TabPage = Me.tabAdjustBilling
        UltraTab3.Text = "Billing Adjustments"
        UltraTab4.Key = "Remissions"
        UltraTab4.TabPage = Me.tabRemissions
        UltraTab4.Text = "Remissions"
        UltraTab5.Key = "Notes"
        UltraTab5.TabPage = Me.tabNotes
        UltraTab5.Text = "Notes"
        UltraTab6.Key = "Correspondence"
        UltraTab6.TabPage = Me.tabCorrespondance
        UltraTab6.Text = "Correspondence"
        UltraTab7.Key = "Profile"
        UltraTab7.TabPage = Me.UltraTabPageControl2
        UltraTab7.Text = "Profile"
        UltraTab8.Key = "GiftAid"
        UltraTab8.TabPage = Me.UltraTabPageControl1
        UltraTab8.Text = "Gift Aid"
        UltraTab9.Key = "TuitionCredit"
        UltraTab9.TabPage = Me.TortenixPupilTuitionCredit
        UltraTab9.Text = "Tuition Credit"
        UltraTab10.Key = "Summons"
        UltraTab10.TabPage = Me.UltraTabPageControl3
        UltraTab10.Text = "Summons"
        UltraTab11.Key = "Account"
        UltraTab11.TabPage = Me.UltraTabPageControl6
        UltraTab11.Text = "Account"
        UltraTab12.Key = "Hire"
        UltraTab12.TabPage = Me.UltraTabPageControl7
        UltraTab12.Text = "Hire"
        UltraTab14.Key = "Access"
        UltraTab14.TabPage = Me.UltraTabPageControl5
        UltraTab14.Text = "Access"
        Me.TabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab13, UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8, UltraTab9, UltraTab10, UltraTab11, UltraTab12, UltraTab14})
        Me.TabControl1.TabStop = False
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(975, 465)
        '
        'lblDebtorType
        '
        Appearance19.TextHAlignAsString = "Right"
        Me.lblDebtorType.Appearance = Appearance19
        Me.lblDebtorType.Location = New System.Drawing.Point(12, 8)
        Me.lblDebtorType.Name = "lblDebtorType"
        Me.lblDebtorType.Size = New System.Drawing.Size(115, 21)
        Me.lblDebtorType.TabIndex = 0
        Me.lblDebtorType.Text = "Payer:"
        UltraToolTipInfo19.ToolTipTextFormatted = "Enter the name of <br/>the payer"
        UltraToolTipInfo19.ToolTipTitle = "Payer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDebtorType, UltraToolTipInfo19)
        '
        'txtContactName
        '
        Me.txtContactName.AllowSwitch = False
        Me.txtContactName.BackColor = System.Drawing.Color.Transparent
        Me.PadlockExtender1.SetEnablePadlock(Me.txtContactName, Tortenix.CoreV4.EnableType.Blue)
        Me.txtContactName.FirstName = Nothing
        Me.txtContactName.LastName = Nothing
        Me.txtContactName.Location = New System.Drawing.Point(131, 5)
        Me.txtContactName.MiddleName = Nothing
        Me.txtContactName.Name = "txtContactName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtContactName, 2)
        Me.txtContactName.PupilDOBRequiredForExternalLookup = False
        Me.txtContactName.Size = New System.Drawing.Size(250, 22)
        Me.txtContactName.TabIndex = 5
        Me.txtContactName.Title = Nothing
        UltraToolTipInfo20.ToolTipTextFormatted = "Enter the name of <br/>the payer"
        UltraToolTipInfo20.ToolTipTitle = "Payer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtContactName, UltraToolTipInfo20)
        Me.txtContactName.UseExternalLookup = False
        Me.txtContactName.UseTitle = True
        '
        'lblDebtorAccountNo
        '
        Appearance25.TextHAlignAsString = "Right"
        Me.lblDebtorAccountNo.Appearance = Appearance25
        Me.lblDebtorAccountNo.Location = New System.Drawing.Point(719, 7)
        Me.lblDebtorAccountNo.Name = "lblDebtorAccountNo"
        Me.lblDebtorAccountNo.Size = New System.Drawing.Size(93, 23)
        Me.lblDebtorAccountNo.TabIndex = 0
        Me.lblDebtorAccountNo.Text = "Account Number: "
        UltraToolTipInfo22.ToolTipTextFormatted = "Enter the payer's account number"
        UltraToolTipInfo22.ToolTipTitle = "Account Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDebtorAccountNo, UltraToolTipInfo22)
        '
        'txtDebtorAccountNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDebtorAccountNo, Tortenix.CoreV4.EnableType.Blue)
        Me.txtDebtorAccountNo.Location = New System.Drawing.Point(819, 5)
        Me.txtDebtorAccountNo.Name = "txtDebtorAccountNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDebtorAccountNo, 2)
        Me.txtDebtorAccountNo.Size = New System.Drawing.Size(137, 21)
        Me.txtDebtorAccountNo.TabIndex = 3
        UltraToolTipInfo23.ToolTipText = "Enter Payer Account Number"
        UltraToolTipInfo23.ToolTipTextFormatted = "Enter the payer's account number"
        UltraToolTipInfo23.ToolTipTitle = "Account Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDebtorAccountNo, UltraToolTipInfo23)
        '
        'optContactType
        '
        Me.optContactType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optContactType.CheckedIndex = 0
        ValueListItem7.DataValue = "I"
        ValueListItem7.DisplayText = "Individual"
        ValueListItem8.DataValue = "O"
        ValueListItem8.DisplayText = "Organisation"
        Me.optContactType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem7, ValueListItem8})
        Me.optContactType.ItemSpacingHorizontal = 4
        Me.optContactType.ItemSpacingVertical = 4
        Me.optContactType.Location = New System.Drawing.Point(530, 6)
        Me.optContactType.Name = "optContactType"
        Me.optContactType.Size = New System.Drawing.Size(170, 20)
        Me.optContactType.TabIndex = 2
        Me.optContactType.Text = "Individual"
        UltraToolTipInfo26.ToolTipText = "Payer Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optContactType, UltraToolTipInfo26)
        '
        'lblContactType
        '
        Appearance25A.TextHAlignAsString = "Right"
        Me.lblContactType.Appearance = Appearance25A
        Me.lblContactType.Location = New System.Drawing.Point(430, 8)
        Me.lblContactType.Name = "lblContactType"
        Me.lblContactType.Size = New System.Drawing.Size(94, 21)
        Me.lblContactType.TabIndex = 135
        Me.lblContactType.Text = "Contact Type: "
        UltraToolTipInfo1D.ToolTipTextFormatted = "Enter the payer's account number"
        UltraToolTipInfo1D.ToolTipTitle = "Account Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblContactType, UltraToolTipInfo1D)
        '
        'lblContactTypeExisting
        '
        Me.lblContactTypeExisting.Location = New System.Drawing.Point(530, 9)
        Me.lblContactTypeExisting.Name = "lblContactTypeExisting"
        Me.lblContactTypeExisting.Size = New System.Drawing.Size(100, 23)
        Me.lblContactTypeExisting.TabIndex = 136
        '
        'txtOrgContactName
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtOrgContactName, Tortenix.CoreV4.EnableType.Blue)
        Me.txtOrgContactName.Location = New System.Drawing.Point(130, 5)
        Me.txtOrgContactName.Name = "txtOrgContactName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtOrgContactName, 2)
        Me.txtOrgContactName.Size = New System.Drawing.Size(225, 21)
        Me.txtOrgContactName.TabIndex = 1
        UltraToolTipInfo1E.ToolTipText = "Enter Payer Name"
        UltraToolTipInfo1E.ToolTipTextFormatted = "Enter the payer's account number"
        UltraToolTipInfo1E.ToolTipTitle = "Account Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtOrgContactName, UltraToolTipInfo1E)
        '
        'bsPupilTuition
        '
        Me.bsPupilTuition.DataSource = GetType(Tortenix.DataObject.dtoPupilTuitionSummary)
        '
        'bsPupilGroup
        '
        Me.bsPupilGroup.DataSource = GetType(Tortenix.DataObject.dtoPupilGroupSummary)
        '
        'frmPupilPayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(984, 715)
        Me.Name = "frmPupilPayer"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Pupil Payers"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetails.ResumeLayout(False)
        Me.tabDetails.PerformLayout()
        CType(Me.txtBusinessNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxContactDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxContactDetails.ResumeLayout(False)
        Me.gbxContactDetails.PerformLayout()
        CType(Me.txtThirdContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrimaryContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecondaryContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHomeTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.dgPupils, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLedger.ResumeLayout(False)
        Me.tabAdjustBilling.ResumeLayout(False)
        Me.tabRemissions.ResumeLayout(False)
        Me.tabRemissions.PerformLayout()
        CType(Me.chkSubscription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpSubscription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubscription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResourceHire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpResourceHire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceHire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabNotes.ResumeLayout(False)
        Me.tabCorrespondance.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.gbxGA1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxGA1.ResumeLayout(False)
        Me.gbxGA1.PerformLayout()
        CType(Me.optGA1Status, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpGAAppDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGAEnable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TortenixPupilTuitionCredit.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.optAccountStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDebtAllowanceNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDebtAllowance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDebtAllowance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseRemLet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDDEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.curDDAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDDRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDDAccountName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDDAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.bsResourceHire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        CType(Me.txtDebtorAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optContactType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrgContactName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilTuition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
