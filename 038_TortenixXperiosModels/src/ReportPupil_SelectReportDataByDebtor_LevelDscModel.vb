' Data-only model holding a report's level description, display colour and technique text, with
' every string field defaulting to empty.
Imports System.Runtime.Serialization

Public Class ReportPupil_SelectReportDataByDebtor_LevelDscModel
    Inherits Core.BaseModel

    <DataMember>
    Public Property ReportPupil() As Guid = Guid.NewGuid

    <DataMember>
    Public Property LevelDsc() As String = ""

    <DataMember>
    Public Property ColourHex() As String = ""

    <DataMember>
    Public Property TechniqueDsc() As String = ""

End Class
