Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKRepairerModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncRepairerModel
    Inherits BaseModel

    <DataMember()>
    Public Property RepairerID As Guid

    <DataMember()>
    Public Property Archive As Boolean

    <DataMember()>
    Public Property ArchivedDate As Date?


End Class
