' Carries a customer's identifying number, key, text number and prefix, marked as data members for
' serialization on top of the base model.
Imports System.Runtime.Serialization

Public Class CustomerSummaryModel
    Inherits Xperios.Core.BaseModel


    <DataMember>
    Public Property CustomerID As Guid

    <DataMember>
    Public Property CustomerNo As Integer

    <DataMember>
    Public Property CustomerKey As String

    <DataMember>
    Public Property CustomerNoTxt As String

    <DataMember>
    Public Property CustomerPrefix As String


    <DataMember>
    Public Property DatabaseMinorVersion As Integer
End Class
