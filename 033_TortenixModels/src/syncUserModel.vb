Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKUserModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncUserModel
    Inherits BaseModel

    <DataMember()>
    Public Property UserID As Guid

    <DataMember()>
    Public Property Theme As String

    <DataMember()>
    Public Property EmailSignature As String

    <DataMember()>
    Public Property LicenceAllocated As Boolean

    <DataMember()>
    Public Property Archive As Boolean

    <DataMember()>
    Public Property ArchivedDate As Date?


End Class
