Imports System.Threading.Tasks
Imports Tortenix.Core

Partial Public Class ContactViewModel
  Inherits RecordCardBaseViewModel(Of Tortenix.Models.ContactModel)

#Region "Methods"

  ''' <summary>
  ''' Initiate a find of the Pupil for this Contact
  ''' </summary>
  Protected Overrides Async Sub ExpandedChanged()
    ' Only the 512 bit of ContactCategory is tested, so other category bits never trigger the
    ' pupil load. The method is Async Sub, so callers cannot await the load.
    If (Me.ContactCategory And 512) = 512 Then

      ' The load runs only on expanding and only while no pupil is loaded, so collapsing and
      ' re-expanding does not fetch it again.
      If Me.ExpandView AndAlso Me.PupilViewModel.ItemModel Is Nothing Then
        Await Me.PupilViewModel.GetItem(-1)

        ' These are set only after GetItem has completed.
        Me.PupilViewModel.ContactViewModel = Me
        Me.PupilViewModel.ExpandView = True
      End If

    End If

  End Sub

  ''' <summary>
  ''' Overridden delete method to handle the combination of categories
  ''' </summary>
  ''' <param name="RecordCardDsc">Just used to define what is being deleted - usually ContactName</param>
  ''' <returns>The result of the server call</returns>
  Protected Overrides Async Function Delete(RecordCardDsc As String) As Task(Of ServerReplyContext)
    If Me.SelectedTabIndex = 0 Then
      ''If Overview is the selected tab then the default behaviour is to delete the item from the database
      ''unless there are categories such as a debtor, user, teacher, pupil, school etc....
      If Not Me.ContactCategory = 0 Then
        ' Deletion goes ahead only when every linked view model is archived; any single
        ' unarchived one blocks it.
        Dim ArchiveIt As Boolean = True
        If Not Me.UserViewModel.Archive Then ArchiveIt = False
        If Not Me.BookerViewModel.Archive Then ArchiveIt = False
        If Not Me.DebtorViewModel.Archive Then ArchiveIt = False
        If Not Me.PupilViewModel.Archive Then ArchiveIt = False
        If Not Me.TeacherViewModel.Archive Then ArchiveIt = False
        If Not Me.RepairerViewModel.Archive Then ArchiveIt = False
        If Not Me.SchoolViewModel.Archive Then ArchiveIt = False
        If Not Me.CentreViewModel.Archive Then ArchiveIt = False
        If Not ArchiveIt Then
          If Me.Individual Then
            DisplayMessage("Delete Contact", "This Person has types associated such as a User, Teacher, Pupil, Debtor etc.  Please delete or archive the associated type before removing or archiving the person.  You do this by selecting the Tab and then clicking on the delete icon")
          Else
            DisplayMessage("Delete Contact", "This Organisation has types associated such as a School, Debtor etc.  Please delete or archive the associated type before removing or archiving the organisation.  You do this by selecting the Tab and then clicking on the delete icon")
          End If
          ' The server is not called here; the caller receives a reply with ResultInformation
          ' "2".
          Dim ServerMsg As New ServerReplyContext
          ServerMsg.ResultInformation = CStr(2)
          Return ServerMsg
        End If
      End If

      Return Await MyBase.Delete(RecordCardDsc)
    Else
      Return Await MyBase.Delete(RecordCardDsc)
    End If
  End Function

#End Region

End Class
