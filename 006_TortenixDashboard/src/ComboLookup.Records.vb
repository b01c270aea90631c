Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

' The record lookups that the forms call and no other piece holds, written in the pattern of
' LookupArea: the data object's lookup list, bound with ID as the value and one visible column.
Partial Public Class ComboLookup

#Region "Asset"
    Public Shared Sub LookupAsset(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boAsset As BindingList(Of dtoAssetLookup)
        Using o As New Asset(Common.ConnectionKey)
            boAsset = New BindingList(Of dtoAssetLookup)(o.AssetLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boAsset

            .DisplayMember = "AssetDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("AssetDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Bank"
    Public Shared Sub LookupBank(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boBank As BindingList(Of dtoBankLookup)
        Using o As New Bank(Common.ConnectionKey)
            boBank = New BindingList(Of dtoBankLookup)(o.BankLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boBank

            .DisplayMember = "ContactName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("BankAccName").Hidden = True
            .DisplayLayout.Bands(0).Columns("TelNo").Hidden = True
            .DisplayLayout.Bands(0).Columns("BankAcc").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Cash"
    Public Shared Sub LookupCash(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boCash As BindingList(Of dtoCashLookup)
        Using o As New Cash(Common.ConnectionKey)
            boCash = New BindingList(Of dtoCashLookup)(o.CashLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boCash

            .DisplayMember = "CashName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("CashName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "ContactList"
    Public Shared Sub LookupContactList(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boContactList As BindingList(Of dtoContactListLookup)
        Using o As New ContactList(Common.ConnectionKey)
            boContactList = New BindingList(Of dtoContactListLookup)(o.ContactListLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boContactList

            .DisplayMember = "ContactListName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactListName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "ContractRate"
    Public Shared Sub LookupContractRate(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boContractRate As BindingList(Of dtoContractRateLookup)
        Using o As New ContractRate(Common.ConnectionKey)
            boContractRate = New BindingList(Of dtoContractRateLookup)(o.ContractRateLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boContractRate

            .DisplayMember = "ContractRateDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContractRateDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "CreditReason"
    Public Shared Sub LookupCreditReason(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boCreditReason As BindingList(Of dtoCreditReasonLookup)
        Using o As New CreditReason(Common.ConnectionKey)
            boCreditReason = New BindingList(Of dtoCreditReasonLookup)(o.CreditReasonLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boCreditReason

            .DisplayMember = "CreditReasonDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("CreditReasonDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Employee"
    Public Shared Sub LookupEmployee(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boEmployee As BindingList(Of dtoEmployeeLookup)
        Using o As New Employee(Common.ConnectionKey)
            boEmployee = New BindingList(Of dtoEmployeeLookup)(o.EmployeeLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boEmployee

            .DisplayMember = "EmployeeName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Title").Hidden = True
            .DisplayLayout.Bands(0).Columns("FirstName").Hidden = True
            .DisplayLayout.Bands(0).Columns("LastName").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("EmployeeName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Event"
    Public Shared Sub LookupEvent(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boEvent As BindingList(Of dtoEventShortLookup)
        Using o As New Events(Common.ConnectionKey)
            boEvent = New BindingList(Of dtoEventShortLookup)(o.EventLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boEvent

            .DisplayMember = "EventTitle"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("EventCode").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("NextSchedule").Hidden = True
            .DisplayLayout.Bands(0).Columns("EventTitle").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "EventCancelReason"
    Public Shared Sub LookupEventCancelReason(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boEventCancelReason As BindingList(Of dtoEventCancelReasonLookup)
        Using o As New Events(Common.ConnectionKey)
            boEventCancelReason = New BindingList(Of dtoEventCancelReasonLookup)(o.EventCancelReasonLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boEventCancelReason

            .DisplayMember = "EventCancelReason"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("EventCancelReason").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "EventCategory"
    Public Shared Sub LookupEventCategory(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boEventCategory As BindingList(Of dtoEventCategoryLookup)
        Using o As New Events(Common.ConnectionKey)
            boEventCategory = New BindingList(Of dtoEventCategoryLookup)(o.EventCategoryLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boEventCategory

            .DisplayMember = "EventCategoryDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("EventCategoryDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "EventInterestSource"
    Public Shared Sub LookupEventInterestSource(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boEventInterestSource As BindingList(Of dtoEventInterestSourceLookup)
        Using o As New Events(Common.ConnectionKey)
            boEventInterestSource = New BindingList(Of dtoEventInterestSourceLookup)(o.EventInterestSourceLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boEventInterestSource

            .DisplayMember = "EventInterestSourceDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("EventInterestSourceDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "EventLevel"
    Public Shared Sub LookupEventLevel(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boEventLevel As BindingList(Of dtoEventLevelLookup)
        Using o As New Events(Common.ConnectionKey)
            boEventLevel = New BindingList(Of dtoEventLevelLookup)(o.EventLevelLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boEventLevel

            .DisplayMember = "EventLevel"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("EventLevel").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "EventPeriod"
    Public Shared Sub LookupEventPeriod(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boEventPeriod As BindingList(Of dtoEventPeriodLookup)
        Using o As New Events(Common.ConnectionKey)
            boEventPeriod = New BindingList(Of dtoEventPeriodLookup)(o.EventPeriodLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boEventPeriod

            .DisplayMember = "PeriodDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("PeriodDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "EventSection"
    Public Shared Sub LookupEventSection(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boEventSection As BindingList(Of dtoEventSectionLookup)
        Using o As New Events(Common.ConnectionKey)
            boEventSection = New BindingList(Of dtoEventSectionLookup)(o.EventSectionLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boEventSection

            .DisplayMember = "EventSectionDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("EventSectionDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "EventType"
    Public Shared Sub LookupEventType(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boEventType As BindingList(Of dtoEventTypeLookup)
        Using o As New Events(Common.ConnectionKey)
            boEventType = New BindingList(Of dtoEventTypeLookup)(o.EventTypeLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boEventType

            .DisplayMember = "EventType"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("EventType").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "ExamBoard"
    Public Shared Sub LookupExamBoard(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boExamBoard As BindingList(Of dtoExamBoardLookup)
        Using o As New ExamBoard(Common.ConnectionKey)
            boExamBoard = New BindingList(Of dtoExamBoardLookup)(o.ExamBoardLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boExamBoard

            .DisplayMember = "ExamBoardName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ExamBoardName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Expense"
    Public Shared Sub LookupExpense(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boExpense As BindingList(Of dtoExpenseLookup)
        Using o As New Expense(Common.ConnectionKey)
            boExpense = New BindingList(Of dtoExpenseLookup)(o.ExpenseLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boExpense

            .DisplayMember = "ExpenseDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ExpenseDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Genre"
    Public Shared Sub LookupGenre(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boGenre As BindingList(Of dtoGenreLookup)
        Using o As New Genre(Common.ConnectionKey)
            boGenre = New BindingList(Of dtoGenreLookup)(o.GenreLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boGenre

            .DisplayMember = "RecordDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Position").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("RecordDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Group"
    Public Shared Sub LookupGroup(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boGroup As BindingList(Of dtoGroupLookup)
        Using o As New Group(Common.ConnectionKey)
            boGroup = New BindingList(Of dtoGroupLookup)(o.GroupLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boGroup

            .DisplayMember = "Name"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("LedgerCodeID").Hidden = True
            .DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("Name").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "InternalBilling"
    Public Shared Sub LookupInternalBilling(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boInternalBilling As BindingList(Of dtoInternalBillingLookup)
        Using o As New InternalBilling(Common.ConnectionKey)
            boInternalBilling = New BindingList(Of dtoInternalBillingLookup)(o.InternalBillingLookup())
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boInternalBilling

            .DisplayMember = "ExportDate"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Header").Hidden = True
            .DisplayLayout.Bands(0).Columns("ExportDate").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "InvoiceSet"
    Public Shared Sub LookupInvoiceSet(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boInvoiceSet As BindingList(Of dtoInvoiceSetLookup)
        Using o As New InvoiceSet(Common.ConnectionKey)
            boInvoiceSet = New BindingList(Of dtoInvoiceSetLookup)(o.InvoiceSetLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boInvoiceSet

            .DisplayMember = "RecordDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("InvoiceSetShortDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("Position").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("RecordDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Loan"
    Public Shared Sub LookupLoan(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boLoan As BindingList(Of dtoLoanLookup)
        Using o As New Loan(Common.ConnectionKey)
            boLoan = New BindingList(Of dtoLoanLookup)(o.LoanLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boLoan

            .DisplayMember = "LoanDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("LoanDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "NTC"
    Public Shared Sub LookupNTC(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boNTC As BindingList(Of dtoNTCLookup)
        Using o As New NTC(Common.ConnectionKey)
            boNTC = New BindingList(Of dtoNTCLookup)(o.NTCLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boNTC

            .DisplayMember = "ContactName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactLastName").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactFirstName").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("PostCode").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "NTD"
    Public Shared Sub LookupNTD(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boNTD As BindingList(Of dtoNTDLookup)
        Using o As New NTD(Common.ConnectionKey)
            boNTD = New BindingList(Of dtoNTDLookup)(o.NTDLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boNTD

            .DisplayMember = "ContactName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactLastName").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactFirstName").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("PostCode").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "PayScale"
    Public Shared Sub LookupPayScale(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boPayScale As BindingList(Of dtoPayScaleLookup)
        Using o As New PayScale(Common.ConnectionKey)
            boPayScale = New BindingList(Of dtoPayScaleLookup)(o.PayScaleLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boPayScale

            .DisplayMember = "PayScaleDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("PayScaleDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Prospectus"
    Public Shared Sub LookupProspectus(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boProspectus As BindingList(Of dtoProspectusLookup)
        Using o As New LiveProspectus(Common.ConnectionKey)
            boProspectus = New BindingList(Of dtoProspectusLookup)(o.ProspectusLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boProspectus

            .DisplayMember = "ProspectusDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ProspectusDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Remission"
    Public Shared Sub LookupRemission(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boRemission As BindingList(Of dtoRemissionLookup)
        Using o As New Remission(Common.ConnectionKey)
            boRemission = New BindingList(Of dtoRemissionLookup)(o.RemissionLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boRemission

            .DisplayMember = "RemissionDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("RemissionType").Hidden = True
            .DisplayLayout.Bands(0).Columns("RemissionCat").Hidden = True
            .DisplayLayout.Bands(0).Columns("RemissionValue").Hidden = True
            .DisplayLayout.Bands(0).Columns("AvailableOnline").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("RemissionDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Repairer"
    Public Shared Sub LookupRepairer(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boRepairer As BindingList(Of dtoRepairerLookup)
        Using o As New ResourceRepairs(Common.ConnectionKey)
            boRepairer = New BindingList(Of dtoRepairerLookup)(o.RepairerLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boRepairer

            .DisplayMember = "ContactName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "ResourceCategory"
    Public Shared Sub LookupResourceCategory(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boResourceCategory As BindingList(Of dtoResourceCategoryLookup)
        Using o As New ResourceCategory(Common.ConnectionKey)
            boResourceCategory = New BindingList(Of dtoResourceCategoryLookup)(o.ResourceCategorylookup(Common.IncludeArchive, False))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boResourceCategory

            .DisplayMember = "ResourceCategoryDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceCategoryType").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceCategoryTypeDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceCategoryDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "ResourceLocation"
    Public Shared Sub LookupResourceLocation(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boResourceLocation As BindingList(Of dtoResourceLocationLookup)
        Using o As New ResourceLocation(Common.ConnectionKey)
            boResourceLocation = New BindingList(Of dtoResourceLocationLookup)(o.ResourceLocationLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boResourceLocation

            .DisplayMember = "ResourceLocationDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceLocationDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Share"
    Public Shared Sub LookupShare(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boShare As BindingList(Of dtoShareLookup)
        Using o As New Share(Common.ConnectionKey)
            boShare = New BindingList(Of dtoShareLookup)(o.ShareLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boShare

            .DisplayMember = "ShareDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ShareDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Sponsor"
    Public Shared Sub LookupSponsor(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boSponsor As BindingList(Of dtoSponsorLookup)
        Using o As New Sponsor(Common.ConnectionKey)
            boSponsor = New BindingList(Of dtoSponsorLookup)(o.SponsorLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boSponsor

            .DisplayMember = "SponsorDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("DebtorName").Hidden = True
            .DisplayLayout.Bands(0).Columns("SponsorDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Subscription"
    Public Shared Sub LookupSubscription(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boSubscription As BindingList(Of dtoSubscriptionLookup)
        Using o As New Subscription(Common.ConnectionKey)
            boSubscription = New BindingList(Of dtoSubscriptionLookup)(o.SubscriptionLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boSubscription

            .DisplayMember = "Name"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("BillingType").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityRate").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("Name").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Subsidy"
    Public Shared Sub LookupSubsidy(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boSubsidy As BindingList(Of dtoSubsidyLookup)
        Using o As New Subsidy(Common.ConnectionKey)
            boSubsidy = New BindingList(Of dtoSubsidyLookup)(o.SubsidyLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boSubsidy

            .DisplayMember = "SubsidyDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("SubsidyDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "TeacherContract"
    Public Shared Sub LookupTeacherContract(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boTeacherContract As BindingList(Of dtoTeacherContractLookup)
        Using o As New TeacherContract(Common.ConnectionKey)
            boTeacherContract = New BindingList(Of dtoTeacherContractLookup)(o.TeacherContractLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boTeacherContract

            .DisplayMember = "TeacherContractDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("TeacherContractDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "VatCode"
    Public Shared Sub LookupVatCode(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boVatCode As BindingList(Of dtoVatCodeLookup)
        Using o As New VATCode(Common.ConnectionKey)
            boVatCode = New BindingList(Of dtoVatCodeLookup)(o.VatCodeLookup(Common.IncludeArchive, ""))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boVatCode

            .DisplayMember = "VatCodeDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("VatRate").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("VatCodeDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Assessment"
    Public Shared Sub LookupAssessment(ByVal cbx As UltraDropDownBase)
        LookupAssessment(cbx, False)
    End Sub
    Public Shared Sub LookupAssessment(ByVal cbx As UltraDropDownBase, ByVal IncludeUnspecified As Boolean)
        AddValidation(cbx)
        Dim boAssessment As BindingList(Of dtoAssessmentLookup)
        Using o As New Assessment(Common.ConnectionKey)
            boAssessment = New BindingList(Of dtoAssessmentLookup)(o.AssessmentLookup(Common.IncludeArchive, IncludeUnspecified))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boAssessment

            .DisplayMember = "AssessmentCode"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("AssessmentCode").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Resource Group"
    ''' <summary>
    ''' Guid.Empty means no category filter.
    ''' </summary>
    Public Shared Sub LookupResourceGroup(ByVal cbx As UltraDropDownBase)
        LookupResourceGroup(cbx, Guid.Empty, False)
    End Sub
    Public Shared Sub LookupResourceGroup(ByVal cbx As UltraDropDownBase, ByVal IncludeUnspecified As Boolean)
        LookupResourceGroup(cbx, Guid.Empty, IncludeUnspecified)
    End Sub
    Public Shared Sub LookupResourceGroup(ByVal cbx As UltraDropDownBase, ByVal ResourceCategory As Guid)
        LookupResourceGroup(cbx, ResourceCategory, False)
    End Sub
    Public Shared Sub LookupResourceGroup(ByVal cbx As UltraDropDownBase, ByVal ResourceCategory As Guid, ByVal IncludeUnspecified As Boolean)
        AddValidation(cbx)
        Dim boResourceGroup As BindingList(Of dtoResourceGroupLookup)
        Using o As New ResourceGroup(Common.ConnectionKey)
            boResourceGroup = New BindingList(Of dtoResourceGroupLookup)(o.ResourceGrouplookup(Common.IncludeArchive, ResourceCategory, IncludeUnspecified))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boResourceGroup

            .DisplayMember = "ResourceGroupDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceCategoryDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceCategory").Hidden = True
            .DisplayLayout.Bands(0).Columns("LedgerCodeID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceCategoryType").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceCategoryTypeDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceGroupDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Resource Type"
    Public Shared Sub LookupResourceType(ByVal cbx As UltraDropDownBase, ByVal IncludeUnspecified As Boolean)
        LookupResourceType(cbx, Guid.Empty, IncludeUnspecified)
    End Sub
    Public Shared Sub LookupResourceType(ByVal cbx As UltraDropDownBase, ByVal ResourceGroup As Guid, ByVal IncludeUnspecified As Boolean)
        AddValidation(cbx)
        Dim boResourceType As BindingList(Of dtoResourceTypeLookup)
        Using o As New ResourceType(Common.ConnectionKey)
            boResourceType = New BindingList(Of dtoResourceTypeLookup)(o.ResourceTypeLookup(Common.IncludeArchive, ResourceGroup, IncludeUnspecified))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boResourceType

            .DisplayMember = "ResourceTypeDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceGroupDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceCategoryDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceGroup").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceCategoryType").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceCategoryTypeDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceTypeDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Parent"
    ''' <summary>
    ''' The caller supplies the rows, so no database call is made here.
    ''' </summary>
    Public Shared Sub LookupParent(ByVal cbx As UltraDropDownBase, ByVal list As List(Of dtoParentLookup))
        AddValidation(cbx)
        Dim bindlist As New BindingList(Of dtoParentLookup)(list)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = bindlist

            .DisplayMember = "ParentName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Title").Hidden = True
            .DisplayLayout.Bands(0).Columns("FirstName").Hidden = True
            .DisplayLayout.Bands(0).Columns("LastName").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("PostCode").Hidden = True
            .DisplayLayout.Bands(0).Columns("LandLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("Mobile1").Hidden = True
            .DisplayLayout.Bands(0).Columns("ParentName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Account"
    ''' <summary>
    ''' The caller supplies the rows, so no database call is made here.
    ''' </summary>
    Public Shared Sub LookupAccount(ByVal cbx As UltraDropDownBase, ByVal list As List(Of dtoAccountLookup))
        AddValidation(cbx)
        Dim bindlist As New BindingList(Of dtoAccountLookup)(list)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = bindlist

            .DisplayMember = "AccountName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("Postcode").Hidden = True
            .DisplayLayout.Bands(0).Columns("LandLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("BusinessTypeName").Hidden = True
            .DisplayLayout.Bands(0).Columns("AccountName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Contact"
    ''' <summary>
    ''' The caller supplies the rows, so no database call is made here.
    ''' </summary>
    Public Shared Sub LookupContact(ByVal cbx As UltraDropDownBase, ByVal list As List(Of dtoContactLookup))
        AddValidation(cbx)
        Dim bindlist As New BindingList(Of dtoContactLookup)(list)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = bindlist

            .DisplayMember = "ContactName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Title").Hidden = True
            .DisplayLayout.Bands(0).Columns("FirstName").Hidden = True
            .DisplayLayout.Bands(0).Columns("LastName").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactCategory").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactCategoryString").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("Postcode").Hidden = True
            .DisplayLayout.Bands(0).Columns("Email").Hidden = True
            .DisplayLayout.Bands(0).Columns("LandLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("ParentAccount").Hidden = True
            .DisplayLayout.Bands(0).Columns("FullName").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Creditor"
    ''' <summary>
    ''' The caller supplies the rows, so no database call is made here.
    ''' </summary>
    Public Shared Sub LookupCreditor(ByVal cbx As UltraDropDownBase, ByVal list As List(Of dtoCreditorLookup))
        AddValidation(cbx)
        Dim bindlist As New BindingList(Of dtoCreditorLookup)(list)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = bindlist

            .DisplayMember = "ContactName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactLastName").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactFirstName").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactTitle").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("PostCode").Hidden = True
            .DisplayLayout.Bands(0).Columns("TelNo").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "PupilPayer"
    ''' <summary>
    ''' The caller supplies the rows, so no database call is made here.
    ''' </summary>
    Public Shared Sub LookupPupilPayer(ByVal cbx As UltraDropDownBase, ByVal list As List(Of dtoDebtorLookup))
        AddValidation(cbx)
        Dim bindlist As New BindingList(Of dtoDebtorLookup)(list)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = bindlist

            .DisplayMember = "ContactName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactLastName").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactFirstName").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactTitle").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("Individual").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("PostCode").Hidden = True
            .DisplayLayout.Bands(0).Columns("TelNo").Hidden = True
            .DisplayLayout.Bands(0).Columns("Email").Hidden = True
            .DisplayLayout.Bands(0).Columns("DebtorStatus").Hidden = True
            .DisplayLayout.Bands(0).Columns("AccountNo").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("Name").Hidden = True
            .DisplayLayout.Bands(0).Columns("Address").Hidden = True
            .DisplayLayout.Bands(0).Columns("NameAndAddress").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressSingleLine").Hidden = True
            .DisplayLayout.Bands(0).Columns("NameAndAddressSingleLine").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Resource"
    ''' <summary>
    ''' The caller supplies the rows, so no database call is made here.
    ''' </summary>
    Public Shared Sub LookupResource(ByVal cbx As UltraDropDownBase, ByVal list As List(Of dtoResourceLookup))
        AddValidation(cbx)
        Dim bindlist As New BindingList(Of dtoResourceLookup)(list)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = bindlist

            .DisplayMember = "RefID"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceTypeDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("SerialNo").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceStatus").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceStatusText").Hidden = True
            .DisplayLayout.Bands(0).Columns("Make").Hidden = True
            .DisplayLayout.Bands(0).Columns("Model").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceType").Hidden = True
            .DisplayLayout.Bands(0).Columns("DisposedOfReason").Hidden = True
            .DisplayLayout.Bands(0).Columns("ResourceLocationDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("HireContactName").Hidden = True
            .DisplayLayout.Bands(0).Columns("SchoolPupilHirePupilName").Hidden = True
            .DisplayLayout.Bands(0).Columns("RefID").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Activity Plan"
    ''' <summary>
    ''' Activity plans of an ad hoc billing type.
    ''' </summary>
    Public Shared Sub LookupActivityPlan(ByVal cbx As UltraDropDownBase, ByVal AdhocBillingType As Guid)
        LookupActivityPlan(cbx, Guid.Empty, Guid.Empty, Guid.Empty, Date.MinValue, Date.MaxValue, Guid.Empty, AdhocBillingType, True)
    End Sub
    Public Shared Sub LookupActivityPlan(ByVal cbx As UltraDropDownBase, ByVal VenueContactID As Guid, ByVal TeacherID As Guid, ByVal FromDate As Date, ByVal ToDate As Date, ByVal ProvisionType As Guid)
        LookupActivityPlan(cbx, VenueContactID, TeacherID, Guid.Empty, FromDate, ToDate, ProvisionType, Guid.Empty, True)
    End Sub
    Public Shared Sub LookupActivityPlan(ByVal cbx As UltraDropDownBase, ByVal VenueContactID As Guid, ByVal TeacherID As Guid, ByVal CourseModuleID As Guid, ByVal FromDate As Date, ByVal ToDate As Date, ByVal ProvisionType As Guid)
        LookupActivityPlan(cbx, VenueContactID, TeacherID, CourseModuleID, FromDate, ToDate, ProvisionType, Guid.Empty, True)
    End Sub
    ''' <summary>
    ''' As LookupActivityPlan, leaving out the plans billed to a school.
    ''' </summary>
    Public Shared Sub LookupActivityPlanWithoutSchoolBilled(ByVal cbx As UltraDropDownBase, ByVal VenueContactID As Guid, ByVal TeacherID As Guid, ByVal FromDate As Date, ByVal ToDate As Date, ByVal ProvisionType As Guid)
        LookupActivityPlan(cbx, VenueContactID, TeacherID, Guid.Empty, FromDate, ToDate, ProvisionType, Guid.Empty, False)
    End Sub
    ''' <summary>
    ''' Guid.Empty leaves a filter out. Plans of a course module are included.
    ''' </summary>
    Private Shared Sub LookupActivityPlan(ByVal cbx As UltraDropDownBase, ByVal VenueContactID As Guid, ByVal TeacherID As Guid, ByVal CourseModuleID As Guid, ByVal FromDate As Date, ByVal ToDate As Date, ByVal ProvisionType As Guid, ByVal AdhocBillingType As Guid, ByVal SchoolBilled As Boolean)
        AddValidation(cbx)
        Dim boActivityPlan As BindingList(Of dtoActivityPlanLookup)
        Using o As New Schedule(Common.ConnectionKey)
            boActivityPlan = New BindingList(Of dtoActivityPlanLookup)(o.ActivityPlanLK(Now, VenueContactID, TeacherID, ProvisionType, CourseModuleID, SchoolBilled, True, False, FromDate, ToDate, Guid.Empty, AdhocBillingType))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boActivityPlan

            .DisplayMember = "ActivityPlanDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Activity").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("BillingType").Hidden = True
            .DisplayLayout.Bands(0).Columns("ChargeBasis").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityGroup").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityGroupDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("StartDate").Hidden = True
            .DisplayLayout.Bands(0).Columns("EndDate").Hidden = True
            .DisplayLayout.Bands(0).Columns("CurrentTeacher").Hidden = True
            .DisplayLayout.Bands(0).Columns("CurrentDay").Hidden = True
            .DisplayLayout.Bands(0).Columns("CurrentTime").Hidden = True
            .DisplayLayout.Bands(0).Columns("CourseModuleID").Hidden = True
            .DisplayLayout.Bands(0).Columns("VenueID").Hidden = True
            .DisplayLayout.Bands(0).Columns("VenueDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("VenueRoom").Hidden = True
            .DisplayLayout.Bands(0).Columns("VenueRoomDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityPlanDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Provision"
    ''' <summary>
    ''' The provisions of one activity plan.
    ''' </summary>
    Public Shared Sub LookupProvision(ByVal cbx As UltraDropDownBase, ByVal ActivityPlan As Guid)
        AddValidation(cbx)
        Dim boProvision As BindingList(Of dtoProvisionLookup)
        Using o As New Schedule(Common.ConnectionKey)
            Dim lk As Manager.DataObject.DataObjectLookupBase(Of dtoProvisionLookup) = o.ProvisionLK()
            lk.AddFilter("ActivityPlan", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, ActivityPlan)
            boProvision = New BindingList(Of dtoProvisionLookup)(lk.GetFilteredLookupList)
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boProvision

            .DisplayMember = "ProvisionDsc"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("StartDate").Hidden = True
            .DisplayLayout.Bands(0).Columns("EndDate").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityPlan").Hidden = True
            .DisplayLayout.Bands(0).Columns("ProvisionDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

#Region "Teacher"
    ''' <summary>
    ''' A ContractBasis of -1 takes teachers of any contract basis.
    ''' </summary>
    Public Shared Sub LookupTeacher(ByVal cbx As UltraDropDownBase, ByVal IncludeUnpecified As Boolean, ByVal ContractBasis As Short)
        AddValidation(cbx)
        Dim boTeacher As BindingList(Of dtoTeacherLookup)
        Using o As New Teacher(Common.ConnectionKey)
            boTeacher = New BindingList(Of dtoTeacherLookup)(o.TeacherLookup(IncludeUnpecified, ContractBasis, Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boTeacher

            .DisplayMember = "TeacherName"
            .ValueMember = "ID"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Title").Hidden = True
            .DisplayLayout.Bands(0).Columns("FirstName").Hidden = True
            .DisplayLayout.Bands(0).Columns("LastName").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("PostCode").Hidden = True
            .DisplayLayout.Bands(0).Columns("Mobile1").Hidden = True
            .DisplayLayout.Bands(0).Columns("Email").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContractBasis").Hidden = True
            .DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("FacultyDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("DateFinished").Hidden = True
            .DisplayLayout.Bands(0).Columns("Gender").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("FullName").Hidden = True
            .DisplayLayout.Bands(0).Columns("TeacherName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub

    ''' <summary>
    ''' Line managers are teachers (their ID is their user's ID); callers read the list as
    ''' a BindingList of dtoTeacherLookup.
    ''' </summary>
    Public Shared Sub LookupLineManager(ByVal cbx As UltraDropDownBase)
        LookupTeacher(cbx, False, CShort(-1))
    End Sub
#End Region

#Region "Years"
    ''' <summary>
    ''' Calendar years in a "Year" column, oldest first: the ten years before this one, this
    ''' year and the next. Display and value are both the year.
    ''' </summary>
    Public Shared Sub LookupYears(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim dt As New DataTable("Years")
        dt.Columns.Add("Year", GetType(Integer))
        For y As Integer = Now.Year - 10 To Now.Year + 1
            dt.Rows.Add(y)
        Next

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = dt.DefaultView

            .DisplayMember = "Year"
            .ValueMember = "Year"

            SetText(cbx, True)
            .DataBind()

            .DisplayLayout.Bands(0).Columns("Year").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub
#End Region

End Class
