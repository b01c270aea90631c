' A serializable payer summary holding two lists, debtor ledger view rows and pupil lookup
' entries, exposed as public fields rather than properties.
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<Runtime.Serialization.DataContract()>
Public Class dtoPayerSummary
    Inherits DataObjectRowBase
    <Runtime.Serialization.DataMemberAttribute()>
    Public vw_DebtorsLedgerList As List(Of Tortenix.DataObject.Models.vw_DebtorsLedger)

    <Runtime.Serialization.DataMemberAttribute()>
    Public dtoPupilLookupList As List(Of Tortenix.DataObject.dtoPupilLookup)

    ''' <summary>
    ''' Both lists start empty rather than Nothing, so callers can add items at once.
    ''' </summary>
    Public Sub New()
        vw_DebtorsLedgerList = New List(Of Tortenix.DataObject.Models.vw_DebtorsLedger)
        dtoPupilLookupList = New List(Of Tortenix.DataObject.dtoPupilLookup)

    End Sub

End Class
