' Lazily loads the teacher, school and centre contact view models of a hire, each by the same
' steps: build a ContactViewModel with the matching ID, await its lookup, then show the error or
' raise the named property change. Each returns the server reply for callers to check.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel

  Public Async Function LoadTeacherContactViewModelAsync() As Task(Of ServerReplyContext)
    Dim reply As New ServerReplyContext
    ' Skipped when the view model already exists or no teacher is set; the caller then gets the
    ' default-constructed reply, not a lookup result.
    If m_TeacherContactViewModel Is Nothing AndAlso TeacherID.HasValue Then
      ' Assigned before the await, so the field stays set after a failed lookup and later calls do
      ' not retry.
      m_TeacherContactViewModel = New ContactViewModel(RootViewModel, Me, True) With {.ID = TeacherID.Value}
      reply = Await m_TeacherContactViewModel.GetLookupItemAsync()
      If Not reply.Success Then
        DisplayErrorMessage("LoadAsync Teacher Contact Lookup", reply.ErrorContext, True, Nothing)
      Else
        RaisePropertyChanged("TeacherContactViewModel")
      End If
    End If
    Return reply
  End Function

  Public Async Function LoadSchoolContactViewModelAsync() As Task(Of ServerReplyContext)
    Dim reply As New ServerReplyContext
    If m_SchoolContactViewModel Is Nothing AndAlso SchoolID.HasValue Then
      m_SchoolContactViewModel = New ContactViewModel(RootViewModel, Me, True) With {.ID = SchoolID.Value}
      reply = Await m_SchoolContactViewModel.GetLookupItemAsync()
      If Not reply.Success Then
        DisplayErrorMessage("LoadAsync School Contact Lookup", reply.ErrorContext, True, Nothing)
      Else
        RaisePropertyChanged("SchoolContactViewModel")
      End If
    End If
    Return reply
  End Function

  Public Async Function LoadCentreContactViewModelAsync() As Task(Of ServerReplyContext)
    Dim reply As New ServerReplyContext
    ' Same guard as the teacher loader, keyed on CentreID.
    If m_CentreContactViewModel Is Nothing AndAlso CentreID.HasValue Then
      m_CentreContactViewModel = New ContactViewModel(RootViewModel, Me, True) With {.ID = CentreID.Value}
      reply = Await m_CentreContactViewModel.GetLookupItemAsync()
      If Not reply.Success Then
        DisplayErrorMessage("LoadAsync Centre Contact Lookup", reply.ErrorContext, True, Nothing)
      Else
        RaisePropertyChanged("CentreContactViewModel")
      End If
    End If
    Return reply
  End Function






End Class
