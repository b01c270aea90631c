' Holds one group row for a lookup list: its name, archive flag, ledger code link and area and
' department descriptions, all serialised as data members.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel

<Serializable(), Runtime.Serialization.DataContract()> Public Class dtoGroupLookup
    Inherits DataObjectLookupRowBase

    <Runtime.Serialization.DataMember()>
    Public Overrides Property ID As Guid?

    <Runtime.Serialization.DataMember(), DisplayName("Group Name")>
    Public Property Name As String

    <Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean

    ''' <summary>
    ''' Unlike ID this is not nullable, so an unset value is Guid.Empty rather than Nothing.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property LedgerCodeID As Guid

    <Runtime.Serialization.DataMember(), DisplayName("Area Description")>
    Public Property AreaDsc As String

    <Runtime.Serialization.DataMember(), DisplayName("Department Description")>
    Public Property DepartmentDsc As String

End Class
