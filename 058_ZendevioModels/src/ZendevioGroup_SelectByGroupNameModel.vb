''' <summary>
''' Describes one group found by name: its id (a new random Guid per instance until overwritten),
''' its name, an optional parent group, and integer type and function codes that default to 0.
''' </summary>
Public Class ZendevioGroup_SelectByGroupNameModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioGroup() As Guid = Guid.NewGuid


    <System.Runtime.Serialization.DataMember()>
    Public Property GroupName() As String = ""


    <System.Runtime.Serialization.DataMember()>
    Public Property ParentZendevioGroup() As Guid?


    <System.Runtime.Serialization.DataMember()>
    Public Property GroupType() As Integer = 0


    <System.Runtime.Serialization.DataMember()>
    Public Property GroupFunction() As Integer = 0

End Class
