' A record-card model that adds an Archive flag and read-only record type text, a table,
' dependents and a unique Guid.
Imports Tortenix.Core.DataEnums

Public Interface IRecordCardBaseModel
    Inherits IBaseModel

    Property Archive() As Boolean

    ReadOnly Property RecordTypeDsc() As String

    ReadOnly Property RecordTypeTable() As String

    ReadOnly Property RecordTypeDependents() As String

    ReadOnly Property RecordUniqueID() As Guid

End Interface
