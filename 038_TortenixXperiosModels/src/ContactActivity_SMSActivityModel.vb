' Carries SMS usage totals, purchased messages and credits used, as a serializable list model;
' both counts start at zero on construction.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactActivity_SMSActivityModel
    Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        Me.SMSPurchased = 0
        Me.SMSCreditsUsed = 0
    End Sub
#End Region

#Region "Properties"
    <DataMember>
    Public Property SMSPurchased() As Integer

    <DataMember>
    Public Property SMSCreditsUsed() As Integer

#End Region
End Class
