' Groups a list of question wordings with a single shared answer and a numeric score.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class QnAModel
    Inherits BaseModel

    <DataMember()>
    Public Property Questions As List(Of String)

    <DataMember()>
    Public Property Answer As String

    <DataMember()>
    Public Property Score As Double

End Class
