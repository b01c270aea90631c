' Bundles debtors for a calculation request along with a list of error strings. Each item pairs a
' debtor ID with the record IDs that belong to it.
Option Explicit On
Option Strict ON

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.ServiceModel

<DataContract()>
Public Class dtoDebtorCalculateRequest

    ''' <summary>
    ''' Both lists are created here, so callers can add to them straight away.
    ''' </summary>
    Public Sub New()

        ErrorList = New List(Of String)
        DebtorList = New List(Of dtoDebtorCalculateItem)

    End Sub

    <DataMember()>
    Public Property ErrorList As List(Of String)

    <DataMember()>
    Public Property DebtorList As List(Of dtoDebtorCalculateItem)


End Class

<DataContract()>
Public Class dtoDebtorCalculateItem

    Public Sub New()

        RecordIDList = New List(Of Guid)

    End Sub

    ''' <summary>
    ''' Starts the list with the single given record. Nothing here merges items that share a
    ''' DebtorID.
    ''' </summary>
    Public Sub New(DebtorId As Guid,
                   RecordID As Guid)

        RecordIDList = New List(Of Guid)


        Me.DebtorID = DebtorId

        RecordIDList.Add(RecordID)

    End Sub

    <DataMember()>
    Public Property DebtorID As Guid

    <DataMember()>
    Public Property RecordIDList As List(Of Guid)


End Class
