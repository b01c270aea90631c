' Contract for change-tracked record cards that expose their ID, ID column name and description,
' and that support archiving and deletion.
Imports Tortenix.DataObject.Models

Public Interface IRecordCard
    Inherits IObjectWithChangeTracker

    ReadOnly Property RecordCardID As Guid
    ReadOnly Property RecordCardIDColumnName As String
    ReadOnly Property RecordCardDsc As String

    Sub SetArchive(ByVal Archive As Boolean)
    Function GetArchive() As Boolean
    Sub Delete()

End Interface
