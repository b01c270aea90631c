' Carries the same fields as LKConsentQuestionModel, each tagged DataMember for data-contract
' serialization, but implements no row interface and has no ID property, so callers use the
' ConsentQuestion Guid directly.
Imports System.Runtime.Serialization

Public Class syncConsentQuestionModel
    Inherits Tortenix.Xperios.Core.BaseModel

    <DataMember>
    Public Property ConsentQuestion As Guid
    <DataMember>
    Public Property ConsentQuestionDsc As String
    <DataMember>
    Public Property ConsentQuestionPositive As String
    <DataMember>
    Public Property ConsentQuestionNegative As String
    <DataMember>
    Public Property ConsentQuestionAdditionalText As String
    <DataMember>
    Public Property ContactCategory As Integer
    <DataMember>
    Public Property MinorOrAdult As Byte
    ''' <summary>
    ''' Byte, so only 0 to 255 fit.
    ''' </summary>
    <DataMember>
    Public Property ValidMonths As Byte
    <DataMember>
    Public Property OrderBy As Integer
    <DataMember>
    Public Property Archive As Boolean

End Class
