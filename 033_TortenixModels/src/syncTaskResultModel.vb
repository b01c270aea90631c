Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKTaskResultModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncTaskResultModel
    Inherits BaseModel

    <DataMember()>
    Public Property TaskResult As Guid

    <DataMember()>
    Public Property TaskResultDsc As String

    <DataMember()>
    Public Property Colour As String

    <DataMember()>
    Public Property PayTeacher As Boolean

    <DataMember()>
    Public Property ChargeCustomer As Boolean

    <DataMember()>
    Public Property MakeupRequired As Boolean

    <DataMember()>
    Public Property Archive As Boolean

    <DataMember()>
    Public Property ColourHex As String

    <DataMember()>
    Public Property AvailableOnline As Boolean


End Class
