Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKTeacherModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncTeacherModel
    Inherits BaseModel

    <DataMember()>
    Public Property TeacherID As Guid

    <DataMember()>
    Public Property DateStarted As DateTime?

    <DataMember()>
    Public Property DateFinished As DateTime?

    <DataMember()>
    Public Property PayReference As String

    <DataMember()>
    Public Property ContractBasis As Integer

    <DataMember()>
    Public Property QualifiedTeacher As Boolean

    <DataMember()>
    Public Property DfEENo As String

    <DataMember()>
    Public Property TravelBase As String

    <DataMember()>
    Public Property StdPayCode As String

    <DataMember()>
    Public Property BackPayCode As String

    <DataMember()>
    Public Property SickPayCode As String

    <DataMember()>
    Public Property ExpensesCode As String

    <DataMember()>
    Public Property Area As Guid?

    <DataMember()>
    Public Property Faculty As Guid?

    <DataMember()>
    Public Property TeacherContract As Guid?

    <DataMember()>
    Public Property LineManager As Guid?

    <DataMember()>
    Public Property BioText As String

    <DataMember()>
    Public Property VisionModerator As Boolean

    <DataMember()>
    Public Property VisionAdministrator As Boolean

    <DataMember()>
    Public Property DBSCheck As DateTime?

    <DataMember()>
    Public Property DBSCheckSubmit As DateTime?

    <DataMember()>
    Public Property DBSCheckRef As String

    <DataMember()>
    Public Property DBSFormSentToContactDate As DateTime?

    <DataMember()>
    Public Property DBSFormReturnedFromContactDate As DateTime?

    <DataMember()>
    Public Property DBSCheckNotes As String

    <DataMember()>
    Public Property BOPAExpires As Date?

    <DataMember()>
    Public Property BOPALocalAuthority As Guid?

    <DataMember()>
    Public Property NINumber As String

    <DataMember()>
    Public Property JobRole As Guid?

    <DataMember()>
    Public Property VisionLicenceAllocated As Boolean

    <DataMember()>
    Public Property AppraiseLicenceAllocated As Boolean

    <DataMember()>
    Public Property Archive As Boolean

    <DataMember()>
    Public Property ArchivedDate As Date?


End Class
