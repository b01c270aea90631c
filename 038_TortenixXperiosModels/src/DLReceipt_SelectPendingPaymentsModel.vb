' Pairs a transaction ID with a pay slip number, which starts empty.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class DLReceipt_SelectPendingPaymentsModel
    Inherits ListBaseModel

    <DataMember> Public Property TransID As Guid
    <DataMember> Public Property PaySlipNo As String = ""

    ''' <summary>
    ''' Gives each new instance its own freshly generated Guid as TransID.
    ''' </summary>
    Sub New()
        TransID = Guid.NewGuid
    End Sub

End Class
