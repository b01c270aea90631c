' Carries only a booker's Guid, archive flag and nullable archive date, each marked DataMember for
' data-contract serialization.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncBookerModel
    Inherits BaseModel

#Region " Model Structure "

    <DataMember()>
    Public Property Booker As Guid

    <DataMember()>
    Public Property Archive As Boolean

    <DataMember()>
    Public Property ArchivedDate As DateTime?

#End Region

End Class
