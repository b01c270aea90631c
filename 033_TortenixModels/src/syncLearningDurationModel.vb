' Data carrier for learning durations; each property is marked DataMember so data contract
' serialization includes it, and no ID alias is defined.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncLearningDurationModel
    Inherits BaseModel

#Region "Properties"
    <DataMember>
    Public Property LearningDuration As Guid
    <DataMember>
    Public Property LearningDurationDsc As String
    <DataMember>
    Public Property Position As Integer
    <DataMember>
    Public Property Archive As Boolean
#End Region

End Class
