Imports Tortenix.Xperios.Client.TeacherClient
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.Utilities
Imports Tortenix.Xperios.Models

Partial Public Class TeacherViewModel

        replyContext = Await Me.LoadTeacherCoursesAsync()
        ' Courses are saved before the root update, and their reply becomes the result when
        ' all deletes succeeded.
        Return Await Me.SaveTeacherCoursesAsync()
        ' Children are saved first, so any failure there returns before the final teacher save
        ' step runs.
        Return Await Me.AfterSaveTeacherAsync()

End Class
