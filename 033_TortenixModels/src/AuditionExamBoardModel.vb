' Link record pairing an audition Guid with an exam board Guid under its own key, each property
' marked for serialization.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Public Class AuditionExamBoardModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region " Properties of AuditionExamBoardModel "

    <DataMember()> Public Property AuditionExamBoard As Guid

    <DataMember()> Public Property Audition As Guid

    <DataMember()> Public Property ExamBoard As Guid

#End Region
#Region " Constructor for AuditionExamBoardModel "

    Public Sub New()
        ' A fresh key per instance; the references start as Guid.Empty.
        AuditionExamBoard = Guid.NewGuid()
        Audition = Guid.Empty
        ExamBoard = Guid.Empty
    End Sub

#End Region

End Class
