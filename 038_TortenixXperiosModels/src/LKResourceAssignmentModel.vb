' Carries one resource assignment row flattened with display details: the resource and its group,
' pupil and hire references, debtor and teacher names, the school name and communication-block
' flags. It has dates for assignment, provision, return due and actual return, and of these only
' DateAssigned is non-nullable. ID reads from ResourceAssignment to satisfy ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization

Public Class LKResourceAssignmentModel : Inherits BaseModel : Implements ILKRowBaseModel

    <DataMember()>
    Public Property ResourceAssignment As Guid
    <DataMember()>
    Public Property DateAssigned As Date
    <DataMember()>
    Public Property DateProvided As Date?
    <DataMember()>
    Public Property DateReturnDue As Date?
    <DataMember()>
    Public Property DateReturned As Date?
    <DataMember()>
    Public Property PupilID As Guid?
    <DataMember()>
    Public Property HireID As Guid?
    <DataMember()>
    Public Property ResourceID As Guid
    <DataMember()>
    Public Property FirstName As String
    <DataMember()>
    Public Property LastName As String
    <DataMember()>
    Public Property BlockAllCommunication As Boolean?
    <DataMember()>
    Public Property Individual As Boolean?
    <DataMember()>
    Public Property DebtorFirstName As String
    <DataMember()>
    Public Property DebtorLastName As String
    <DataMember()>
    Public Property DebtorContactName As String
    <DataMember()>
    Public Property DebtorBlockAllCommunication As Boolean?
    <DataMember()>
    Public Property ResourceDsc As String
    <DataMember()>
    Public Property RefID As String
    <DataMember()>
    Public Property ResourceGroupDsc As String
    <DataMember()>
    Public Property ResourceCategoryType As String
    <DataMember()>
    Public Property TeacherFirstName As String
    <DataMember()>
    Public Property TeacherLastName As String
    <DataMember()>
    Public Property SchoolName As String
    <DataMember()>
    Public Property IsTeacher As Integer
    <DataMember()>
    Public Property IsSchool As Integer
    <DataMember()>
    Public Property IsHire As Integer
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ResourceAssignment
        End Get
    End Property
End Class
