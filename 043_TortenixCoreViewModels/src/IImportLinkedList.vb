''' <summary>
''' A row read from the linked tables of a data import (activity rates, remissions, centres, parents,
''' invoices ...). The import keeps each table's rows in a List(Of IImportLinkedList) under the table's
''' name and reads them back as their own Import* class; the rows share no member.
''' </summary>
Public Interface IImportLinkedList
End Interface
