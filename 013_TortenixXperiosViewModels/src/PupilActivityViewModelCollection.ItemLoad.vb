Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The reads and saves an activity of the list hands to its list (ExamSessionApplicantViewModel.4).
''' </summary>
Partial Public Class PupilActivityViewModelCollection

    ''' <summary>
    ''' Reads the record with that key into the exam session applicant of this list that holds
    ''' the key. Without one the reply is a not-found failure.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim Applicant = VmList.OfType(Of ExamSessionApplicantViewModel)().FirstOrDefault(Function(Vm) Vm.ItemKey = ID)
        If Applicant Is Nothing Then
            Dim Reply As New ServerReplyContext
            Reply.SetError("GetItem", String.Format("ExamSessionApplicant with ID {0} not found", ID))
            Return Reply
        End If
        Return Await Applicant.ReadItemAsync(ID, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Saves that record through the exam session applicant of this list that holds it (its
    ''' UpdateAsync: before-update code, the proxy save, after-update code, the local copy).
    ''' </summary>
    Public Overloads Async Function SaveDataAsync(Model As ExamSessionApplicantModel) As Task(Of ServerReplyContext)
        Dim Applicant = VmList.OfType(Of ExamSessionApplicantViewModel)().FirstOrDefault(Function(Vm) Vm.ItemModel Is Model)
        If Applicant Is Nothing Then
            Dim Reply As New ServerReplyContext
            Reply.SetError("Save", "The record is not in this list")
            Return Reply
        End If
        Return Await Applicant.UpdateAsync()
    End Function

End Class
