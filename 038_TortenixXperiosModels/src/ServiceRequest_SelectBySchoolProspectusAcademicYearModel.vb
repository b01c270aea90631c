' Holds one row of a request tied to a prospectus item, an academic year and a rate. It carries
' six term flags, a start date, a quantity, a duration and a teacher approval date. Every property
' is a DataMember, so the row serializes whole.
Imports Tortenix.Xperios.Core

Public Class ServiceRequest_SelectBySchoolProspectusAcademicYearModel
    Inherits ListBaseModel

#Region "Properties"

    <Runtime.Serialization.DataMember()>
    Public Property ProspectusItem As Guid? = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property AcademicYear As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()>
    Public Property ActivityRate As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired1 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired2 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired3 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired4 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired5 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property TermRequired6 As Boolean = False
    <Runtime.Serialization.DataMember()>
    Public Property FromDate As Date? = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property Quantity As Integer = 0
    <Runtime.Serialization.DataMember()>
    Public Property Duration As Integer = 0
    <Runtime.Serialization.DataMember()>
    Public Property ServiceRequest As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()>
    Public Property DateApprovedByTeacher As Date? = Nothing

#End Region

End Class
