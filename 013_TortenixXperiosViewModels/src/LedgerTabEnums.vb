''' <summary>
''' The tabs of the teacher card, and of the school and centre (section) cards, that the ledger asks
''' about (ContactLedgerViewModelCollection.OnInvoicesTab). These cards show no invoices tab in this
''' program, so Invoices is an index that no tab of theirs takes.
''' </summary>
Public Enum TeacherTabsEnum
    Invoices = -2
End Enum

Public Enum SectionTabsEnum
    Invoices = -2
End Enum
