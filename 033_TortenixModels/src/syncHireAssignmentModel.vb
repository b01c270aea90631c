' Carries a hire assignment for sync, linking a hire to a resource with its provided, due and
' returned dates and notes, and marks each property as a serialized data member.
Imports Tortenix.Core

Public Class syncHireAssignmentModel : Inherits BaseModel

    <Runtime.Serialization.DataMember()>
    Public Property HireAssignment As Guid

    <Runtime.Serialization.DataMember()>
    Public Property HireID As Guid

    <Runtime.Serialization.DataMember()>
    Public Property ResourceID As Guid

    <Runtime.Serialization.DataMember()>
    Public Property DateProvided As Date?

    <Runtime.Serialization.DataMember()>
    Public Property DateReturned As Date?

    <Runtime.Serialization.DataMember()>
    Public Property DateReturnDue As Date?

    <Runtime.Serialization.DataMember()>
    Public Property Notes As String

End Class
