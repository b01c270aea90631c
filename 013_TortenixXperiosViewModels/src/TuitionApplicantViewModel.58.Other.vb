' Lines of another version moved out of TuitionApplicantViewModel.58.vb (out of the build, see the vbproj)
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

  Public Overrides Async Function InitialiseHireAsync() As Task(Of ServerReplyContext)
    If Me.HireID Is Nothing Then Return New ServerReplyContext

    ' The collection is built only once. Later calls return an empty reply and do not reload the
    ' hire.
    If Me.HireViewModelCollection Is Nothing Then
      Me.HireViewModelCollection = New HireViewModelCollection(Me.ParentUpdateableViewModel,
                                                                 Me.ParentContainerViewModel,
                                                                 Me,
                                                                 False)
      Me.HireViewModelCollection.InitialiseViewModel()

      Dim HireVM As HireViewModel = Nothing
      ' A sibling pupil activity with the same HireID is reused in place of a server lookup.
      HireVM = Me.ParentCollection.VmList.Where(Function(TuitionVM As IPupilActivityViewModel) _
                                                  TuitionVM.HireID = Me.HireID.Value).FirstOrDefault

      If HireVM IsNot Nothing Then
        Me.HireViewModelCollection.VmList.Add(HireVM)
        Me.HireViewModelCollection.CurrentListViewModel = HireVM
        ' The hire's expansion state mirrors the tuition's.
        HireVM.HireIsExpanded = Me.TuitionIsExpanded
        Return New ServerReplyContext
      Else
        Dim rtn As ServerObjectReplyContext(Of HireViewModel) = Await Me.HireViewModelCollection.GetLookupItemAsync(Me.HireID.Value)

        ' The lookup may succeed without adding an item. The expansion state is copied only when
        ' item 0 exists.
        If rtn.Success AndAlso Me.HireViewModelCollection.VmList.Count > 0 Then
          Await Me.InitialiseHireCollectionAsync
          CType(Me.HireViewModelCollection.VmList(0), HireViewModel).HireIsExpanded = Me.TuitionIsExpanded
        End If

        ' The lookup reply is returned on failure as well, so the caller sees its error.
        Return rtn
      End If
    Else
      Return New ServerReplyContext
    End If
  End Function

End Class
