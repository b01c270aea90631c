' Wraps the remote exam service, whose endpoint is resolved from "Exam" and "Education", using the
' base class's connection context. GetExams and GetExam fetch records. UpdateExam sends only the
' changed exams in a single call.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class Exam
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IExam)


    Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("Exam", "Education"))
    End Function

    Public Function GetExams(ByVal PupilID As System.Guid) As List(Of tblExam)
        Dim dtoLookupList As New List(Of tblExam)
        dtoLookupList = New List(Of tblExam)(New List(Of tblExam)(Client.GetExams(ConnectionKey, PupilID)))
        Return dtoLookupList
    End Function
    Public Function GetExam(ByVal ExamID As System.Guid) As tblExam
        Dim tblExamObject As New tblExam
        tblExamObject = Client.GetExam(ConnectionKey, ExamID)
        Return tblExamObject
    End Function
    Public Sub UpdateExam(ByVal UpdateContext As UpdateContext, ByVal tblExamList As List(Of tblExam))
        ' Only changed records are sent: if 2 of 5 exams were edited, the service receives 2. When
        ' none changed, no call is made.
        Dim tblExamsToUpdate As List(Of tblExam) = tblExamList.Where(Function(O) O.HasChanges).ToList

        If tblExamsToUpdate.Count > 0 Then
            Client.UpdateExam(ConnectionKey, UpdateContext, tblExamsToUpdate)
            ' Changes are accepted on the full list, but records that were not sent had no changes
            ' to clear.
            tblExamList.AcceptAllChanges()
        End If
    End Sub
End Class
