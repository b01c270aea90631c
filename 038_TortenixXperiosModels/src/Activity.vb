' Three data classes carry activity fields. Each one extends ListBaseModel and marks every
' property with DataMember. Activity_SelectByContactIDModel and
' Activity_SelectApplicationsByContactModel declare the same properties, with the same types and
' defaults. Activity_SelectApplicationSummaryByVenueModel keeps only four of those properties. The
' classes have no methods, so values only pass in and out through their properties.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Every String property starts as "", so readers get an empty string rather than Nothing unless
''' Nothing is assigned explicitly.
''' </summary>
Public Class Activity_SelectByContactIDModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property ServiceTypeCategory() As Integer = 0
    <DataMember()>
    Public Property Booker() As Nullable(Of Guid)
    <DataMember()>
    Public Property Debtor() As Nullable(Of Guid)
    <DataMember()>
    Public Property ServiceType() As Guid = Guid.Empty
    <DataMember()>
    Public Property ActivityID() As Guid = Guid.Empty
    <DataMember()>
    Public Property ApplicationDateTime() As Nullable(Of DateTime)
    <DataMember()>
    Public Property ApplicationRef() As String = ""
    <DataMember()>
    Public Property ActivityStatus() As String = ""
    <DataMember()>
    Public Property LeaveReasonInfo() As String = ""
    <DataMember()>
    Public Property PupilFirstName() As String = ""
    <DataMember()>
    Public Property PupilLastName() As String = ""
    <DataMember()>
    Public Property PupilID() As Nullable(Of Guid)
    <DataMember()>
    Public Property InvoiceTransID() As Nullable(Of Guid)
    <DataMember()>
    Public Property ActivityDsc() As String = ""
    <DataMember()>
    Public Property ParentStatus() As String = ""
    <DataMember()>
    Public Property StartDate() As Nullable(Of DateTime)
    <DataMember()>
    Public Property ParentArchive() As Integer = 0
    <DataMember()>
    Public Property ApplicantsRequireApproval() As Integer = 0
    <DataMember()>
    Public Property EndDate() As Nullable(Of DateTime)
    <DataMember()>
    Public Property AssociatedHireID() As Nullable(Of Guid)
    ''' <summary>
    ''' HireAvailable is nullable, so Nothing (no value) stays distinct from 0.
    ''' </summary>
    <DataMember()>
    Public Property HireAvailable() As Nullable(Of Integer)

End Class

''' <summary>
''' It shares no type with Activity_SelectByContactIDModel except ListBaseModel, so an instance of
''' one cannot be passed where the other is expected despite identical members.
''' </summary>
Public Class Activity_SelectApplicationsByContactModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property ServiceTypeCategory() As Integer = 0
    <DataMember()>
    Public Property Booker() As Nullable(Of Guid)
    <DataMember()>
    Public Property Debtor() As Nullable(Of Guid)
    <DataMember()>
    Public Property ServiceType() As Guid = Guid.Empty
    <DataMember()>
    Public Property ActivityID() As Guid = Guid.Empty
    <DataMember()>
    Public Property ApplicationDateTime() As Nullable(Of DateTime)
    <DataMember()>
    Public Property ApplicationRef() As String = ""
    <DataMember()>
    Public Property ActivityStatus() As String = ""
    <DataMember()>
    Public Property LeaveReasonInfo() As String = ""
    <DataMember()>
    Public Property PupilFirstName() As String = ""
    <DataMember()>
    Public Property PupilLastName() As String = ""
    <DataMember()>
    Public Property PupilID() As Nullable(Of Guid)
    <DataMember()>
    Public Property InvoiceTransID() As Nullable(Of Guid)
    <DataMember()>
    Public Property ActivityDsc() As String = ""
    <DataMember()>
    Public Property ParentStatus() As String = ""
    <DataMember()>
    Public Property StartDate() As Nullable(Of DateTime)
    <DataMember()>
    Public Property ParentArchive() As Integer = 0
    <DataMember()>
    Public Property ApplicantsRequireApproval() As Integer = 0
    <DataMember()>
    Public Property EndDate() As Nullable(Of DateTime)
    <DataMember()>
    Public Property AssociatedHireID() As Nullable(Of Guid)
    <DataMember()>
    Public Property HireAvailable() As Nullable(Of Integer)

End Class

Public Class Activity_SelectApplicationSummaryByVenueModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property Debtor() As Nullable(Of Guid)
    <DataMember()>
    Public Property Booker() As Nullable(Of Guid)
    <DataMember()>
    Public Property ActivityStatus() As String = ""
    <DataMember()>
    Public Property ServiceTypeCategory() As Byte = 0

End Class
