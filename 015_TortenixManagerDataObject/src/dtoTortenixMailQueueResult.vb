' Wraps a queue outcome code and its error text, with helpers that test the code.
Imports System.Runtime.Serialization


<DataContract()> Public Class dtoTortenixMailQueueResult


    <DataMember()> Public Property ErrorMessage As String

    <DataMember()> Public Property QueueResult As String

    Public Function Successful() As Boolean

        ' Only an exact match counts, so any other code, including Nothing, returns False;
        ' FromEmailVerificationFailure applies the same test to "V".
        If QueueResult = "S" Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function FromEmailVerificationFailure() As Boolean

        If QueueResult = "V" Then
            Return True
        Else
            Return False
        End If

    End Function
End Class
