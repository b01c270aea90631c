' Carries a pupil's personal, welfare, care and contact details as a flat model in which every
' property is marked DataMember, so data contract serialization picks each one up by name. It has
' no behaviour of its own, and all values are plain properties that callers set and read.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncPupilModel
    Inherits BaseModel

    <DataMember>
    Public Property PupilID As Guid
    <DataMember>
    Public Property PupilNo As Integer
    <DataMember>
    Public Property DietaryNeeds As String
    <DataMember>
    Public Property MedicalNotes As String
    <DataMember>
    Public Property MedicalInformationXML As String
    <DataMember>
    Public Property UPID As String
    <DataMember>
    Public Property FreeSchoolMeals As Boolean
    <DataMember>
    Public Property SEN As String
    <DataMember>
    Public Property LookedAfterChild As Boolean
    <DataMember>
    Public Property Adult As Boolean
    <DataMember>
    Public Property EducationEstablishment As String
    <DataMember>
    Public Property DisabilityNote As String
    ''' <summary>
    ''' Eight fixed nullable slots are used instead of a collection; any slot may be Nothing, and
    ''' this class neither orders nor deduplicates them.
    ''' </summary>
    <DataMember>
    Public Property Disability1 As Guid?
    <DataMember>
    Public Property Disability2 As Guid?
    <DataMember>
    Public Property Disability3 As Guid?
    <DataMember>
    Public Property Disability4 As Guid?
    <DataMember>
    Public Property Disability5 As Guid?
    <DataMember>
    Public Property Disability6 As Guid?
    <DataMember>
    Public Property Disability7 As Guid?
    <DataMember>
    Public Property Disability8 As Guid?
    <DataMember>
    Public Property SchoolYearOffset As Integer
    <DataMember>
    Public Property BeenInCare As String
    <DataMember>
    Public Property TimeInCare As String
    <DataMember>
    Public Property YoungCarer As Boolean
    <DataMember>
    Public Property Contact1ID As Guid?
    <DataMember>
    Public Property Contact2ID As Guid?
    <DataMember>
    Public Property Contact1RelationshipType As Guid?
    <DataMember>
    Public Property Contact2RelationshipType As Guid?
    ''' <summary>
    ''' One date covers both contacts, unlike the share-permission flags, which exist for each
    ''' contact.
    ''' </summary>
    <DataMember>
    Public Property ContactShareInfoQuestionDate As Date?
    <DataMember>
    Public Property Contact1ShareInfoAllowed As Boolean
    <DataMember>
    Public Property Contact2ShareInfoAllowed As Boolean
    <DataMember>
    Public Property NationalityCode As String
    <DataMember>
    Public Property EthnicGroup As Guid?
    <DataMember>
    Public Property DOB As Date?
    <DataMember>
    Public Property Gender As String
    <DataMember>
    Public Property Archive As Boolean
    ''' <summary>
    ''' Kept alongside Archive but not linked to it here, so a caller that sets one must set the
    ''' other itself.
    ''' </summary>
    <DataMember>
    Public Property ArchivedDate As Date?

End Class
