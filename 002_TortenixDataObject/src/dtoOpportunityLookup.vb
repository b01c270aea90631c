''' <summary>
''' Stores a single lookup value.
''' </summary>
<Serializable>
<Runtime.Serialization.DataContract>
Public Class dtoOpportunityLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' Overrides the base key as a nullable Guid and marks it DataMember so it is written with the
    ''' row.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Overrides Property ID() As Nullable(Of Guid)

    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Opportunity Description")>
    Public Property OpportunityDsc() As String

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive() As Boolean

    ''' <summary>
    ''' The account and the contact are held as display names, not as keys.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Account Name")>
    Public Property AccountName() As String

    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Contact Name")>
    Public Property ContactName() As String

    ''' <summary>
    ''' Pipeline and Status are plain Integers with labels, and each is 0 when it is not set.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Pipeline")>
    Public Property Pipeline() As Integer

    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Status")>
    Public Property Status() As Integer

    ''' <summary>
    ''' CreateDate is not nullable, so an unset value is the Date default of 1 January 0001 rather
    ''' than Nothing.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Create Date")>
    Public Property CreateDate() As Date

    ''' <summary>
    ''' ExpectedCloseDate is nullable, so an opportunity without an expected close date can hold
    ''' Nothing.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Expected Close Date")>
    Public Property ExpectedCloseDate() As Nullable(Of Date)

    ''' <summary>
    ''' The department is carried as its description text under the label "Department".
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Department")>
    Public Property DepartmentDsc() As String

    ''' <summary>
    ''' OpportunityValue is held as a String, so it is shown exactly as stored and this class does
    ''' no numeric formatting or arithmetic on it.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Value")>
    Public Property OpportunityValue() As String

End Class
