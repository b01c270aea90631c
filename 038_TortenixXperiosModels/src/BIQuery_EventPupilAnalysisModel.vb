' Holds one row of an event analysis query result as flat properties on top of BIQueryBaseModel,
' each marked DataMember. A row carries the event details, its ledger code, the Threshold and
' Capacity figures, and a set of delegate counts by status.
Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

Public Class BIQuery_EventPupilAnalysisModel
    Inherits BIQueryBaseModel

#Region "Model"

    <DataMember()>
    Public Property EventDsc As String = ""
    <DataMember()>
    Public Property EventCode As String = ""
    <DataMember()>
    Public Property StartDate As Date = Date.Now
    ''' <summary>
    ''' StartDate and EndDate each read Date.Now separately, so their defaults can differ by a few
    ''' ticks, and nothing keeps EndDate later than StartDate.
    ''' </summary>
    <DataMember()>
    Public Property EndDate As Date = Date.Now
    <DataMember()>
    Public Property LedgerCodeDsc As String = ""
    <DataMember()>
    Public Property LedgerCodeRef As String = ""
    <DataMember()>
    Public Property Threshold As Integer = 0
    <DataMember()>
    Public Property Capacity As Integer = 0
    ''' <summary>
    ''' Each delegate count is an independent integer starting at 0. The class derives no totals
    ''' from them and checks none against Capacity or Threshold.
    ''' </summary>
    <DataMember()>
    Public Property NoOfDelegates As Integer = 0
    <DataMember()>
    Public Property NoOfDelegatesCancelled As Integer = 0
    <DataMember()>
    Public Property NoOfDelegatesEvaluating As Integer = 0
    <DataMember()>
    Public Property NoOfDelegatesInvited As Integer = 0
    <DataMember()>
    Public Property NoOfDelegatesModificationRequired As Integer = 0
    <DataMember()>
    Public Property NoOfDelegatesOffered As Integer = 0
    <DataMember()>
    Public Property NoOfDelegatesRejected As Integer = 0
    <DataMember()>
    Public Property NoOfDelegatesRequestedCancellation As Integer = 0
    <DataMember()>
    Public Property NoOfDelegatesWaiting As Integer = 0


#End Region

End Class
