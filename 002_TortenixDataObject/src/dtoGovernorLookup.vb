''' <summary>
''' Stores a single lookup value.
''' </summary>
<Serializable>
<Runtime.Serialization.DataContract>
Public Class dtoGovernorLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' Overrides the base key as a nullable Guid and marks it DataMember so that it is serialized.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Overrides Property ID() As Nullable(Of Guid)

    ''' <summary>
    ''' Title, FirstName and LastName are the stored parts that FullName and GovernorName below
    ''' combine on every read.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Title")>
    Public Property Title() As String

    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("First Name")>
    Public Property FirstName() As String

    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Last Name")>
    Public Property LastName() As String

    ''' <summary>
    ''' The address parts are kept as separate strings, and nothing in this class joins them
    ''' together.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Address Line 1")>
    Public Property AddressLine1() As String

    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Address Line 2")>
    Public Property AddressLine2() As String

    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Town")>
    Public Property Town() As String

    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("County")>
    Public Property County() As String

    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Post Code")>
    Public Property PostCode() As String

    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Telephone Number")>
    Public Property TelNo() As String

    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Email Address")>
    Public Property Email() As String

    ''' <summary>
    ''' The property is named Mobile1 but is labelled "Mobile No" in descriptor-based UI.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
        <ComponentModel.DisplayName("Mobile No")>
    Public Property Mobile1() As String

    ''' <summary>
    ''' RegisteredDisabled is labelled "Disabled" for display and is False when it is not set.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Disabled")>
    Public Property RegisteredDisabled() As Boolean

    ''' <summary>
    ''' Archive has no DisplayName, so columns show the property name.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive() As Boolean

    ''' <summary>
    ''' FullName has no DataMember mark, so the DataContract serializer skips it, and it is rebuilt
    ''' from the stored name parts each time it is read.
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            ' Interpolation turns Nothing parts into empty text, so Title Nothing, FirstName "Ann"
            ' and LastName "Lee" give " Ann Lee" with a leading space.
            Return $"{Title} {FirstName} {LastName}"
        End Get
    End Property

    ''' <summary>
    ''' GovernorName is also left out of the data contract and is computed fresh on each read.
    ''' </summary>
    Public ReadOnly Property GovernorName() As String
        Get
            ' The surname comes first with no comma, so FirstName "Ann" and LastName "Lee" give
            ' "Lee Ann", and a missing first name leaves a trailing space.
            Return $"{LastName} {FirstName}"
        End Get
    End Property

End Class
