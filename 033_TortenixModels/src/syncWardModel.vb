Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKWardModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncWardModel
    Inherits BaseModel

    <DataMember()>
    Public Property Ward As Guid

    <DataMember()>
    Public Property WardDsc As String

    <DataMember()>
    Public Property LocalAuthority As Guid?

    <DataMember()>
    Public Property Archive As Boolean


End Class
