' Carries one record as a flat set of properties on top of ListBaseModel, with no logic of its
' own. Each property is marked as a DataMember so it is included when the object is serialized,
' and every property starts from a set default.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SelectByDebtorAcademicYearModel
    Inherits ListBaseModel
    ' Basic properties for your model object

    <DataMember> _
    Public Property TuitionApplicant As Guid = Guid.NewGuid
    ''' <summary>
    ''' Non-nullable keys such as this one use Guid.Empty as their unset value, while nullable keys
    ''' such as AcademicYear use Nothing.
    ''' </summary>
    <DataMember> _
    Public Property ServiceType As Guid = Guid.Empty
    <DataMember> _
    Public Property AcademicYear As Guid? = Nothing
    <DataMember> _
    Public Property Debtor As Guid? = Nothing
    <DataMember> _
    Public Property Booker As Guid? = Nothing
    <DataMember> _
    Public Property Status As String = ""
    <DataMember> _
    Public Property StartDate As DateTime? = Nothing
    <DataMember> _
    Public Property ProspectusItem As Guid? = Nothing
    <DataMember> _
    Public Property ActivityRate As Guid? = Nothing
    <DataMember> _
    Public Property Subject As Guid? = Nothing
    <DataMember> _
    Public Property ContactName As String = ""
    <DataMember> _
    Public Property BookerFirstName As String = ""
    <DataMember> _
    Public Property BookerLastName As String = ""
    <DataMember> _
    Public Property PupilFirstName As String = ""
    <DataMember> _
    Public Property PupilLastName As String = ""
    <DataMember> _
    Public Property ContactID As Guid = Guid.Empty
    <DataMember> _
    Public Property DOB As DateTime? = Nothing
    <DataMember> _
    Public Property SchoolYearOffset As Integer = 0
    <DataMember> _
    Public Property Remission As Guid? = Nothing
    ''' <summary>
    ''' RemissionDsc, SubjectDsc and PupilSchoolYearDsc default to Nothing rather than an empty
    ''' string, so code reading them must allow for null.
    ''' </summary>
    <DataMember> _
    Public Property RemissionDsc As [String] = Nothing
    <DataMember> _
    Public Property Activity As Guid = Guid.Empty
    <DataMember> _
    Public Property ActivityDsc As String = ""
    <DataMember> _
    Public Property SubjectDsc As [String] = Nothing
    <DataMember> _
    Public Property ServiceTypeCategory As Byte = 0

    <DataMember> _
    Public Property FinishDate As DateTime? = Nothing

    <DataMember>
    Public Property ProgressedFrom As Guid? = Nothing

    <DataMember>
    Public Property PupilSchoolYear As Integer? = Nothing
    <DataMember>
    Public Property PupilSchoolYearDsc As String = Nothing
    <DataMember>
    Public Property Age As Integer? = Nothing

End Class
