Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Constants
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums
Imports Tortenix.Xperios.Models.Constants

Partial Public Class ContactLedgerViewModelCollection
                Case TabsEnum.TeacherTab
                    If _rootvm.TeacherViewModel.SelectedTabIndex = TeacherTabsEnum.Invoices Then Return True
                Case TabsEnum.SchoolTab
                    If _rootvm.SchoolViewModel.SelectedTabIndex = SectionTabsEnum.Invoices Then Return True
                Case TabsEnum.SocietyTab
                    If _rootvm.CentreViewModel.SelectedTabIndex = SectionTabsEnum.Invoices Then Return True

            Case "EmailCreditLink"
                Return (Await SendPrintCreditEmailAsync(CType(CurrentListViewModel, DLInvoiceViewModel))).ToCommandReplyContext(True)

End Class
