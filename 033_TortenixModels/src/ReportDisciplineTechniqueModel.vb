Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' The fields for a ReportDisciplineTechnique.
''' </summary>
Public Class ReportDisciplineTechniqueModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' This record's unique ID.
    ''' </summary>
    <DataMember()> Public Property ReportDisciplineTechnique() As Guid

    ''' <summary>
    ''' The selected item's unique ID.
    ''' </summary>
    <DataMember()> Public Property ReportDiscipline() As Guid

    ''' <summary>
    ''' The List Item's unique ID.
    ''' </summary>
    <DataMember()> Public Property ReportTechnique() As Guid

    ''' <summary>
    ''' The position of the item.
    ''' </summary>
    <DataMember()> Public Property Position() As Integer

    ''' <summary>
    ''' Mark this record as archived.
    ''' </summary>
    <DataMember()> Public Property Archive() As Boolean

#End Region

#Region "Construction"
    ''' <summary>
    ''' The constructor which initialises any variables.
    ''' </summary>
    Public Sub New()
        ' Only this link's own ID is new. The discipline and technique ends start as
        ' Guid.Empty until both are set.
        ReportDisciplineTechnique = System.Guid.NewGuid
        ReportDiscipline = System.Guid.Empty
        ReportTechnique = System.Guid.Empty
        ' Every new link starts at Position 0, so the order of techniques within a discipline
        ' must be set explicitly.
        Position = 0
        ' Archive is declared on this class rather than inherited from a record card base.
        Archive = False
    End Sub
#End Region

End Class
