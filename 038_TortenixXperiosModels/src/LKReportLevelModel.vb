' Holds one report level row: its text, position, numeric value and colour hex string.
' ILKRowBaseModel code identifies it by ReportLevel through ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKReportLevelModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ReportLevel As Guid
    <DataMember>
    Public Property LevelDsc As String
    <DataMember>
    Public Property Position As Integer
    <DataMember>
    Public Property NumericValue As Integer
    <DataMember>
    Public Property ColourHex As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Returns ReportLevel directly, so ID and the key can never differ.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportLevel
        End Get
    End Property
End Class
