' Fetches teacher data through the proxy's base helpers in two ways. SelectContractSummaryAsync
' sends a teacher and an academic year as query parameters to the "Teacher/SelectContractSummary"
' route and returns the model list reply. Each lookup method reads UseMasterDatabase at call time
' to pick tblTeacherMaster or tblTeacher. It then builds one "table.Column = 'value'" condition
' and hands it to TeacherLookupAsync. Guid arguments go in as they are, because their text holds
' only hex digits and hyphens, while the one string argument is escaped first.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class TeacherProxy : Inherits TortenixBaseProxy

#Region " Custom Select "

    Public Async Function SelectContractSummaryAsync(TeacherID As Guid, AcademicYear As Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.Teacher_SelectContractSummaryModel))

        Dim filter = String.Empty
        ' Each Guid formats in its default hyphenated 8-4-4-4-12 form, giving a string such as
        ' "TeacherID=...&AcademicYear=..." with the two values joined by an ampersand.
        filter = String.Format("TeacherID={0}&AcademicYear={1}", TeacherID, AcademicYear)
        ' ConfigureAwait(False) lets the rest of the method run without returning to the caller's
        ' synchronization context.
        Return Await GetModelListAsync(Of Models.Teacher_SelectContractSummaryModel)("Teacher/SelectContractSummary", filter).ConfigureAwait(False)

    End Function

#End Region

#Region " Linked Lookup Tables - Teacher "

#Region " Line Manager "

    Public Async Function TeacherLookupByLineManagerAsync(LineManager As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKTeacherModel))

        ' get the table name for teacher - audit or live? 
        Dim tbl = If(UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        ' The column is prefixed with the table chosen just above, so the condition always names
        ' the same table the setting selected. With UseMasterDatabase True it reads
        ' tblTeacherMaster.LineManager = '<guid>'.
        Return Await TeacherLookupAsync(String.Format("{0}.LineManager = '{1}'", tbl, LineManager))

    End Function

#End Region

#Region " Area "

    Public Async Function TeacherLookupByAreaAsync(Area As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKTeacherModel))

        ' get the table name for teacher - audit or live? 
        Dim tbl = If(UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        Return Await TeacherLookupAsync(String.Format("{0}.Area = '{1}'", tbl, Area))

    End Function

#End Region

#Region " TeacherID "

    Public Async Function TeacherLookupByTeacherIDAsync(TeacherID As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKTeacherModel))

        ' get the table name for teacher - audit or live? 
        Dim tbl = If(UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        Return Await TeacherLookupAsync(String.Format("{0}.TeacherID = '{1}'", tbl, TeacherID))

    End Function

#End Region

#Region " Faculty "

    Public Async Function TeacherLookupByFacultyAsync(Faculty As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKTeacherModel))

        ' get the table name for teacher - audit or live? 
        Dim tbl = If(UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        Return Await TeacherLookupAsync(String.Format("{0}.Faculty = '{1}'", tbl, Faculty))

    End Function

#End Region

#Region " JobRole "

    Public Async Function TeacherLookupByJobRoleAsync(JobRole As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKTeacherModel))

        ' get the table name for teacher - audit or live? 
        Dim tbl = If(UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        Return Await TeacherLookupAsync(String.Format("{0}.JobRole = '{1}'", tbl, JobRole))

    End Function

#End Region

#Region " PayReference "

    Public Async Function TeacherLookupByPayReferenceAsync(PayReference As String) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKTeacherModel))

        ' get the table name for teacher - audit or live? 
        Dim tbl = If(UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        ' A Nothing reference becomes an empty string, so Replace is never called on null. Each
        ' single quote is doubled so the value stays inside its quotes: O'Neil becomes
        ' tblTeacher.PayReference = 'O''Neil'.
        Return Await TeacherLookupAsync(String.Format(tbl & ".PayReference = '{0}'", If(PayReference, String.Empty).Replace("'", "''")))

    End Function

#End Region

#End Region

End Class
