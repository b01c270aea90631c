' Holds one group-to-subject link with DataMember-marked keys. Unlike LKGroupSubjectModel, it has
' no Archive flag and no ID property.
Option Explicit On
Option Strict On
Option Infer Off

Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncGroupSubjectModel
    Inherits BaseModel

#Region "Constructor"

    Public Sub New()

    End Sub

#End Region

#Region "Properties"

    <DataMember>
    Public Property GroupSubject As Guid

    <DataMember>
    Public Property GroupID As Guid

    <DataMember>
    Public Property Subject As Guid

#End Region

End Class
