Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionObservationQuestionModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionObservationQuestionModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionObservationQuestion As Guid

    <DataMember()>
    Public Property VisionObservationQuestionDsc As String

    <DataMember()>
    Public Property VisionObservationQuestionNo As Byte

    <DataMember()>
    Public Property VisionObservationCategory As Guid

    <DataMember()>
    Public Property QuestionExplanation As String

    <DataMember()>
    Public Property Answer1 As String

    <DataMember()>
    Public Property Answer2 As String

    <DataMember()>
    Public Property Answer3 As String

    <DataMember()>
    Public Property Answer4 As String

    <DataMember()>
    Public Property Answer5 As String

    <DataMember()>
    Public Property Answer6 As String

    <DataMember()>
    Public Property Answer7 As String

    <DataMember()>
    Public Property Answer8 As String

    <DataMember()>
    Public Property Answer1Points As Byte

    <DataMember()>
    Public Property Answer2Points As Byte

    <DataMember()>
    Public Property Answer3Points As Byte

    <DataMember()>
    Public Property Answer4Points As Byte

    <DataMember()>
    Public Property Answer5Points As Byte

    <DataMember()>
    Public Property Answer6Points As Byte

    <DataMember()>
    Public Property Answer7Points As Byte

    <DataMember()>
    Public Property Answer8Points As Byte

    <DataMember()>
    Public Property Archive As Boolean


End Class
