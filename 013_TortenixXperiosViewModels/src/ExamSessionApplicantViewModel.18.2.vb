Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks

Partial Public Class ExamSessionApplicantViewModel



#Region " Exam Session [Properties] " 

















  <VSEditor("tblExamSession", "Archive")>
  Public ReadOnly Property ExamSession_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim l As LKExamSessionViewModel = ExamSession_ExamSessionLK
      If l Is Nothing Then Return Nothing
      ' An unloaded exam session reads as not archived.
      Return l.Archive
    End Get
  End Property

#End Region

  ''' <summary>
  ''' The getter never waits for a grade to load. It returns whatever is cached now, which may
  ''' still be Nothing or the previous grade, and the background load started here fills the cache
  ''' later.
  ''' </summary>
  Public Property ExamSessionGrade_ExamSessionGradeLK As LKExamSessionGradeViewModel
    Get
      ' ExamSessionGrade being Nothing means no grade is selected. The cache is reset below
      ' rather than loaded.
      If Me.ExamSessionGrade <> Nothing Then
        ' A load starts when nothing is cached or when the cached grade's ID no longer matches
        ' ExamSessionGrade. Each read in that state starts another load until the cache catches
        ' up.
        If Me.m_ExamSessionGrade_ExamSessionGradeLK Is Nothing OrElse Me.m_ExamSessionGrade_ExamSessionGradeLK.ID <> Me.ExamSessionGrade Then
          '' Changed and need to replace, run it on a seperate thread because it has the potential to block
          '' the UI thread, and we dont wanna be doing that!
          System.Threading.Tasks.Task.Run(
            Function() As Task
              ' Task.Run unwraps the Task returned by the lambda. Nothing in this getter awaits
              ' it, so the return on the next line does not see its result.
              Return Me.EnsureExamSessionGrade_ExamSessionGradeLKLoadedAsync()
            End Function)
        End If
      Else
        '' Null value (none selected)
        Me.m_ExamSessionGrade_ExamSessionGradeLK = Nothing
      End If
      Return Me.m_ExamSessionGrade_ExamSessionGradeLK
    End Get
    Set(value As LKExamSessionGradeViewModel)
      ' Assigning Nothing only clears the cache. ExamSessionGrade keeps its old ID, and nothing
      ' is marked modified.
      Me.m_ExamSessionGrade_ExamSessionGradeLK = value
      ' ExamSessionGrade is rewritten and a modified flag set only when a non-null grade with a
      ' different ID is assigned. Assigning the same grade again changes nothing.
      If Me.m_ExamSessionGrade_ExamSessionGradeLK IsNot Nothing AndAlso Me.ExamSessionGrade <> Me.m_ExamSessionGrade_ExamSessionGradeLK.ID Then
        '' They have changed the [ExamSessionGrade_ExamSessionGradeLK] that we point to, which means
        '' this object should no longer point to the old one, so we just update the ID value replacing the old value.
        Me.ExamSessionGrade = Me.m_ExamSessionGrade_ExamSessionGradeLK.ID

        '' As the ID value has been changed, this object is now considered modified.
        If Me.Attached Then
          '' This object is attached so set the Modified flag on the collection.
          Me.ParentCollection.Modified = True
        Else
          '' This object isn't attached, so set the modified flag on this object.
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ExamSessionGrade_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
      ' Reading through the lookup getter can start a background load, so this may return
      ' Nothing on the first read and the name on a later one.
      Dim l As LKExamSessionGradeViewModel = ExamSessionGrade_ExamSessionGradeLK
      If l Is Nothing Then Return Nothing
      Return l.DisplayName
    End Get
  End Property



End Class
