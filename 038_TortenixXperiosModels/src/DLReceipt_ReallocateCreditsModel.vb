' Reports a count of updated lines plus an error number and message, all zero or empty until
' assigned.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class DLReceipt_ReallocateCreditsModel
    Inherits ListBaseModel

    <DataMember> Public Property LinesUpdated As Integer = 0
    <DataMember> Public Property ErrorNumber As Integer = 0
    <DataMember> Public Property ErrorMessage As String = ""

End Class
