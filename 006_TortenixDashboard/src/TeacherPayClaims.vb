' Declares pay-claim processing over a date range, with a PreList flag. It also holds a private
' record that pairs a teacher and a contract with an integer duration.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject

Public Class TeacherPayClaims

    Public Sub New(ByVal ConnectionKey As ConnectionContext)

    End Sub

    Public Function GetTeacherContractedMinsToDate(ByVal TeacherID As Guid, ByVal ToDate As Date) As Guid

    End Function

    Private Class TeacherContractActualDurations

        Public TeacherId As Guid
        Public TeacherContract As Guid
        Public Duration As Integer

    End Class

    Public Sub ProcessPayClaims(ByVal FromDate As Date, ByVal ToDate As Date, ByVal PreList As Boolean)

    End Sub

    Public Sub ProcessContractedTeacherClaims(FunctionLog As Integer, ByVal fromDate As Date, ByVal ToDate As Date, PreList As Boolean)

    End Sub

End Class
