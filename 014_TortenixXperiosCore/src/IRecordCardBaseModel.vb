''' <summary>
''' Extends the change-tracking model with an Archive flag and read-only record-type text, meaning
''' its description, table and dependents, plus a unique Guid for the record.
''' </summary>
Public Interface IRecordCardBaseModel
    Inherits IBaseModel


    Property Archive As Boolean
    ReadOnly Property RecordTypeDsc As String
    ReadOnly Property RecordTypeTable As String
    ReadOnly Property RecordTypeDependents As String
    ReadOnly Property RecordUniqueID As Guid

End Interface
