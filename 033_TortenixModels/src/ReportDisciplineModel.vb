' Describes a report discipline with its description and a reportable flag; the overrides tell the
' base record card which table, key and display text belong to it.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' The fields used to create a ReportDiscipline.
''' </summary>
Public Class ReportDisciplineModel
    Inherits RecordCardBaseModel

#Region "Properties"
    <DataMember()> Public Property ReportDiscipline() As Guid
    <DataMember()> Public Property DisciplineDsc() As String
    <DataMember()> Public Property IsReportable() As Boolean
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return DisciplineDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblReportDiscipline"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ReportDiscipline
        End Get
    End Property
#End Region

    Public Sub New()
        ReportDiscipline = System.Guid.NewGuid
        DisciplineDsc = ""
        Archive = False
        ' A new discipline starts not reportable, with an empty description and a newly generated
        ' key, until the caller sets them.
        IsReportable = False
    End Sub

End Class
