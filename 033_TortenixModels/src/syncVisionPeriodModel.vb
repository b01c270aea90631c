Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionPeriodModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionPeriodModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionPeriod As Guid

    <DataMember()>
    Public Property VisionPeriodDsc As String

    <DataMember()>
    Public Property FromDate As DateTime

    <DataMember()>
    Public Property ToDate As DateTime

    <DataMember()>
    Public Property Focus As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
