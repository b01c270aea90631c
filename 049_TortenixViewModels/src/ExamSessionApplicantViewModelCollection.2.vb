' Fetches exam session applicant records and loads them into this collection, creating a new
' ExamSessionApplicantProxy on each call. GetItem fetches one record by ID and rebuilds the list
' only when the reply succeeds and carries a model. The four list methods pass every reply to
' LoadList, whatever its outcome. Each method then loads lookups unless the collection is a
' dependency view model, and returns the raw reply so callers can check Success.
#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

#End Region

Partial Public Class ExamSessionApplicantViewModelCollection
  Inherits PupilActivityViewModelCollection

#Region " Helper Methods "

  ''' <summary>
  ''' The reply is returned whether or not it succeeded; on failure or a missing model, the list and
  ''' selection stay as they were.
  ''' </summary>
  Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)

    Dim mdl As ServerModelReplyContext(Of ExamSessionApplicantModel)
    Dim vm As ExamSessionApplicantViewModel
    Dim cd As ExamSessionApplicantProxy

    cd = New ExamSessionApplicantProxy
    mdl = Await cd.GetExamSessionApplicantAsync(ID, False)
    If mdl.Success Then
      If mdl.Model IsNot Nothing Then
        ' Clearing comes before the view model is built, so the fetched record replaces any
        ' earlier content.
        Me.vmList.Clear()
        vm = New ExamSessionApplicantViewModel(Me, True) With {.ItemModelBase = mdl.Model}
        If Not Me.IsDependancyViewModel Then
          Me.LookupsLoaded = Await Me.LoadLookups
        End If
        ' The selection is reset and both list properties are announced only after lookups have
        ' been awaited.
        Me.SetSelected(-1, True)
        Me.RaisePropertyChanged("vmList")
        Me.RaisePropertyChanged("vmFilteredList")
      End If
    End If
    Return mdl

  End Function

  Public Async Function GetItemsByPupilID(ByVal PupilID As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

    Dim mdlList As ServerModelListReplyContext(Of ExamSessionApplicantModel)
    Dim dp As ExamSessionApplicantProxy

    dp = New ExamSessionApplicantProxy
    mdlList = Await dp.GetExamSessionApplicantByPupilIDAsync(PupilID, False)
    ' LoadList gets the reply without a Success check, so any handling of failure is left to it.
    Me.LoadList(mdlList)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups
    End If
    Return mdlList

  End Function

  Public Async Function GetItemsBySubject(ByVal Subject As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

    Dim mdlList As ServerModelListReplyContext(Of ExamSessionApplicantModel)
    Dim dp As ExamSessionApplicantProxy

    dp = New ExamSessionApplicantProxy
    ' This follows the same steps as GetItemsByPupilID, with the subject guid as the filter.
    mdlList = Await dp.GetExamSessionApplicantBySubjectAsync(Subject, False)
    Me.LoadList(mdlList)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups
    End If
    Return mdlList

  End Function

  Public Async Function GetItemsByDiscountCodeID(ByVal DiscountCodeID As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

    Dim mdlList As ServerModelListReplyContext(Of ExamSessionApplicantModel)
    Dim dp As ExamSessionApplicantProxy

    dp = New ExamSessionApplicantProxy
    ' The steps match GetItemsByPupilID, with the discount code ID as the filter.
    mdlList = Await dp.GetExamSessionApplicantByDiscountCodeIDAsync(DiscountCodeID, False)
    Me.LoadList(mdlList)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups
    End If
    Return mdlList

  End Function

  Public Async Function GetItemsByInterestSource(ByVal InterestSource As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

    Dim mdlList As ServerModelListReplyContext(Of ExamSessionApplicantModel)
    Dim dp As ExamSessionApplicantProxy

    dp = New ExamSessionApplicantProxy
    ' The steps match GetItemsByPupilID, with the interest source guid as the filter.
    mdlList = Await dp.GetExamSessionApplicantByInterestSourceAsync(InterestSource, False)
    Me.LoadList(mdlList)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups
    End If
    Return mdlList

  End Function

#End Region

End Class
