Imports Tortenix.Xperios.Models

''' <summary>
''' What the line's subsidy lookup reads (DLInvoiceLineViewModel.SubsidyTransLineID_DLInvoiceLineLK,
''' .8.2): the database it reads from, the lookups held while the program runs, and a lookup made
''' for its owner's lookup.
''' </summary>
Partial Public Class DLInvoiceLineViewModel

    ''' <summary>
    ''' The database the line reads its lookups from: the master's when UseMaster.
    ''' </summary>
    Private ReadOnly Property m_Connection As Boolean
        Get
            Return UseMaster
        End Get
    End Property

End Class

Partial Public Class LKDLInvoiceLineViewModel

    ''' <summary>
    ''' A lookup read for Owner's lookup LookupName.
    ''' </summary>
    Public Sub New(Owner As Object, LookupName As String)
        Me.Owner = Owner
        Me.LookupName = LookupName
    End Sub

    Public ReadOnly Property Owner As Object

    Public ReadOnly Property LookupName As String

    ''' <summary>
    ''' The lookup row. Once set, the lookup is held in RuntimeData's invoice lines, by its ID.
    ''' </summary>
    Public Property Data As LKDLInvoiceLineModel
        Get
            Return LKDLInvoiceLineModel
        End Get
        Set(value As LKDLInvoiceLineModel)
            LKDLInvoiceLineModel = value
            If value IsNot Nothing Then RuntimeData.HoldLKDLInvoiceLine(Me)
        End Set
    End Property

End Class

''' <summary>
''' The lookups the program holds while it runs.
''' </summary>
Public NotInheritable Class RuntimeData

    Private Shared ReadOnly m_LKDLInvoiceLines As New Dictionary(Of Guid, LKDLInvoiceLineViewModel)

    ''' <summary>
    ''' The invoice line lookups read while the program runs, by their ID (a copy); Refresh forgets
    ''' them first.
    ''' </summary>
    Public Shared Function GetLKDLInvoiceLines(Refresh As Boolean) As Task(Of Dictionary(Of Guid, LKDLInvoiceLineViewModel))
        SyncLock m_LKDLInvoiceLines
            If Refresh Then m_LKDLInvoiceLines.Clear()
            Return Task.FromResult(New Dictionary(Of Guid, LKDLInvoiceLineViewModel)(m_LKDLInvoiceLines))
        End SyncLock
    End Function

    Friend Shared Sub HoldLKDLInvoiceLine(Lookup As LKDLInvoiceLineViewModel)
        SyncLock m_LKDLInvoiceLines
            m_LKDLInvoiceLines(Lookup.ID) = Lookup
        End SyncLock
    End Sub

End Class
