' Describes a report level with a description, a display order, a numeric value and a colour
' string; the overrides supply its table, key and display text to the base record card.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' The fields that make up a Report Level.
''' </summary>
Public Class ReportLevelModel
    Inherits RecordCardBaseModel

#Region "Properties"
    <DataMember()> Public Property ReportLevel() As Guid
    <DataMember()> Public Property LevelDsc() As String
    <DataMember()> Public Property Position() As Integer
    <DataMember()> Public Property NumericValue() As Integer
    <DataMember()> Public Property Colour() As String
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return LevelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblReportLevel"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ReportLevel
        End Get
    End Property
#End Region

    Public Sub New()
        ReportLevel = System.Guid.NewGuid
        LevelDsc = ""
        ' Position and NumericValue both start at zero and Colour as an empty string, so a new
        ' level has no order, value or colour of its own until the caller sets them.
        Position = 0
        Archive = False
        NumericValue = 0
        Colour = ""
    End Sub

End Class
