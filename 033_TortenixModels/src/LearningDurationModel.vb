' Defines a learning duration record card with a Guid key, a description and an integer Position.
' The constructor gives each new instance a fresh key, an empty description and Archive set to
' False.
Imports Newtonsoft.Json
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class LearningDurationModel
    Inherits RecordCardBaseModel

#Region "Properties"
    ' Table Properties
    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return LearningDurationDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblLearningDuration"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return LearningDuration
        End Get
    End Property

    ' Column Properties
    <DataMember()> Public Property LearningDuration() As Guid

    <DataMember()> Public Property LearningDurationDsc() As String

    <DataMember()> Public Property Position() As Integer

#End Region

#Region "Methods"
    Public Sub New()
        MyBase.New()

        LearningDuration = Guid.NewGuid()
        LearningDurationDsc = ""
        ' Position starts at 0 for every new instance, so two new records share the same value
        ' until one is assigned.
        Position = 0
        Archive = False

    End Sub
#End Region

End Class
