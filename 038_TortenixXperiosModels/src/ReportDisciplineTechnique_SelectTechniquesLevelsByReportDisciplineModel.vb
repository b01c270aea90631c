Imports System.Runtime.Serialization

''' <summary>
''' Each instance pairs a technique with a level. Unlike the other keys, ReportTechnique
''' defaults to Guid.NewGuid, so every new instance starts with its own distinct key. A check
''' for Guid.Empty will never match a fresh instance. Position and LevelPosition are separate
''' orderings, both defaulting to 0.
''' </summary>
Public Class [ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel]
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Technique Key.
    ''' </summary>
    <DataMember()> Public Property ReportTechnique() As System.Guid = System.Guid.NewGuid
    ''' <summary>
    ''' Technique name
    ''' </summary>
    <DataMember()> Public Property TechniqueDsc() As String = ""
    ''' <summary>
    ''' Key to the technique category
    ''' </summary>
    <DataMember()> Public Property ReportTechniqueCategory() As System.Guid = System.Guid.Empty
    ''' <summary>
    ''' Key to the discipline for this technique
    ''' </summary>
    <DataMember()> Public Property ReportDiscipline() As System.Guid = System.Guid.Empty
    ''' <summary>
    ''' Order of the technique
    ''' </summary>
    <DataMember()> Public Property Position() As Integer = 0
    ''' <summary>
    ''' Technique level key
    ''' </summary>
    <DataMember()> Public Property ReportLevel() As System.Guid = System.Guid.Empty
    ''' <summary>
    ''' The ordering that applied to the Levels
    ''' </summary>
    <DataMember()> Public Property LevelPosition() As Integer = 0
    ''' <summary>
    ''' The numeric value of the Level 
    ''' </summary>
    <DataMember()> Public Property NumericValue() As Integer = 0
    ''' <summary>
    ''' The color that we want to assign to this Level
    ''' </summary>
    <DataMember()> Public Property ColourHex() As String = ""
    ''' <summary>
    '''Level description 
    ''' </summary>
    <DataMember()> Public Property LevelDsc() As String = ""
End Class
