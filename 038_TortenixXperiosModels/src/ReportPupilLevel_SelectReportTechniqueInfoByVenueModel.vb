Imports System.Runtime.Serialization

''' <summary>
''' ReportPupil defaults to Guid.NewGuid, so each new instance gets its own key. The three
''' strings default to empty, not Nothing.
''' </summary>
Public Class [ReportPupilLevel_SelectReportTechniqueInfoByVenueModel]
    Inherits Tortenix.Xperios.Core.ListBaseModel
    ''' <summary>
    ''' Pupil Report Key.
    ''' </summary>
    <DataMember()> Public Property ReportPupil() As System.Guid = System.Guid.NewGuid
    ''' <summary>
    ''' The name of the Level for a particular technique on a report.
    ''' </summary>
    <DataMember()> Public Property LevelDsc() As String = ""
    ''' <summary>
    ''' The colour hex of a Level 
    ''' </summary>
    <DataMember()> Public Property ColourHex() As String = ""
    ''' <summary>
    ''' The Description of the Report Technique being tied to the report
    ''' </summary>
    <DataMember()> Public Property TechniqueDsc() As String = ""

End Class
