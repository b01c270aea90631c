Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKReportLevelModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncReportLevelModel
    Inherits BaseModel

    <DataMember()>
    Public Property ReportLevel As Guid

    <DataMember()>
    Public Property LevelDsc As String

    <DataMember()>
    Public Property Position As Integer

    <DataMember()>
    Public Property Archive As Boolean

    <DataMember()>
    Public Property NumericValue As Integer

    <DataMember()>
    Public Property Colour As String


End Class
