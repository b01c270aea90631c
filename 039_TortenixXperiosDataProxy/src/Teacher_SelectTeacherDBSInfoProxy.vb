Imports Tortenix.Xperios.Core

''' <summary>
''' The teachers' background-check list (Teacher/SelectTeacherDBSInfo) read as a selection of its
''' own: SelectByAsync takes the venue and academic year the list is for, as
''' TeacherProxy.SelectTeacherDBSInfoAsync does.
''' </summary>
Public Class Teacher_SelectTeacherDBSInfoProxy
    Inherits TeacherProxy

    Public Async Function SelectByAsync(VenueContactID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Models.Teacher_SelectTeacherDBSInfoModel))
        Return Await Me.SelectTeacherDBSInfoAsync(VenueContactID, AcademicYear)
    End Function

End Class
