Public Class ZendevioGroupMember_SelectByZendevioIDModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioGroup() As Guid = Guid.NewGuid


    <System.Runtime.Serialization.DataMember()>
    Public Property GroupName() As String = ""


    <System.Runtime.Serialization.DataMember()>
    Public Property ParentZendevioGroup() As Guid?


    <System.Runtime.Serialization.DataMember()>
    Public Property MemberRole() As Integer = 0


    <System.Runtime.Serialization.DataMember()>
    Public Property MembershipStarted() As DateTime?


    ''' <summary>
    ''' Unlike ZendevioGroup, this id starts as Guid.Empty rather than a random value, so an
    ''' unassigned member id can be detected.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioGroupMember() As Guid = Guid.Empty


    <System.Runtime.Serialization.DataMember()>
    Public Property GroupType() As Integer = 0

    <System.Runtime.Serialization.DataMember()>
    Public Property GroupDescription() As String = ""


    ''' <summary>
    ''' Nothing, not zero, until a count is assigned.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property RequestCount() As Integer? = Nothing

End Class
