Imports Tortenix.Xperios.Models

''' <summary>
''' The debtor records a ledger document reads (DLInvoiceViewModel.EnsureDebtorLoadedAsync).
''' </summary>
Public NotInheritable Class DLDebtors

    ''' <summary>
    ''' A debtor as the ledger asks for it: its key (Debtor) and, once read, its record.
    ''' </summary>
    Public Class DLDebtorsModel
        Public Property Debtor As Guid
        Public Property DebtorModel As DebtorModel
    End Class

End Class

''' <summary>
''' A contact view model over a record handed to it.
''' </summary>
Public Interface IContactViewModel
    Property Model As Object
End Interface

''' <summary>
''' A ledger document's debtor: the debtor record read (a DLDebtorsModel) shown through DebtorViewModel.
''' </summary>
Public Class DlDebtorsViewModel
    Inherits DebtorViewModel
    Implements IContactViewModel

    Private m_Model As DLDebtors.DLDebtorsModel

    Public Property Model As Object Implements IContactViewModel.Model
        Get
            Return m_Model
        End Get
        Set(value As Object)
            m_Model = CType(value, DLDebtors.DLDebtorsModel)
            ItemModel = m_Model?.DebtorModel
        End Set
    End Property

End Class

''' <summary>
''' Makes the view models a ledger document shows.
''' </summary>
Public NotInheritable Class ViewModelCreator

    Public Shared Function GetNewInstance(Of T As New)() As T
        Return New T
    End Function

End Class
