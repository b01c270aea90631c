' Teacher lookups turn one or two search values into a text filter condition and pass it to
' TeacherLookupAsync, which returns a list of LKTeacherModel results. String values go inside
' single quotes with any embedded quote doubled, and Guid values are inserted as text.
' SelectTeacherDBSInfoAsync differs: it sends name=value parameters to the
' Teacher/SelectTeacherDBSInfo route through GetModelListAsync.
Imports Tortenix.Xperios.Core

Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Both conditions are joined with And, so a teacher must match the contact name and the
    ''' contact ID together.
    ''' </summary>
    Public Async Function TeacherLookupByContactNameContactIDAsync(ContactName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of Models.LKTeacherModel))
        Dim SQLSelect As String = If(Me.UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        Return Await Me.TeacherLookupAsync(String.Format("ContactName = '{0}' And ContactID = '{1}'", Replace(ContactName, "'", "''"), ContactID))
    End Function

    ''' <summary>
    ''' Doubling quotes keeps an apostrophe inside the literal: a LastName of O'Brien becomes
    ''' LastName = 'O''Brien' And ContactID = '&lt;guid&gt;'.
    ''' </summary>
    Public Async Function TeacherLookupByLastNameContactIDAsync(LastName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of Models.LKTeacherModel))
        Dim SQLSelect As String = If(Me.UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        Return Await Me.TeacherLookupAsync(String.Format("LastName = '{0}' And ContactID = '{1}'", Replace(LastName, "'", "''"), ContactID))
    End Function

    Public Async Function TeacherLookupByPostCodeAsync(PostCode As String) As Task(Of ServerLKModelListReplyContext(Of Models.LKTeacherModel))
        Dim SQLSelect As String = If(Me.UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        Return Await Me.TeacherLookupAsync(String.Format("PostCode = '{0}'", Replace(PostCode, "'", "''")))
    End Function

    ''' <summary>
    ''' A Guid's default text holds only hex digits and hyphens, so it is placed in quotes without
    ''' quote doubling.
    ''' </summary>
    Public Async Function TeacherLookupByZendevioContactIDAsync(ZendevioContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of Models.LKTeacherModel))
        Dim SQLSelect As String = If(Me.UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        Return Await Me.TeacherLookupAsync(String.Format("ZendevioContactID = '{0}'", ZendevioContactID))
    End Function


    ''' <summary>
    ''' The two Guids are joined as VenueContactID=...&amp;AcademicYear=..., and
    ''' ConfigureAwait(False) lets the continuation run without returning to the caller's captured
    ''' context.
    ''' </summary>
    Public Async Function SelectTeacherDBSInfoAsync(VenueContactID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Models.Teacher_SelectTeacherDBSInfoModel))
        Dim EncodedParameters As String = String.Format("VenueContactID={0}&AcademicYear={1}", VenueContactID, AcademicYear)
        Return Await Me.GetModelListAsync(Of Models.Teacher_SelectTeacherDBSInfoModel)("Teacher/SelectTeacherDBSInfo", EncodedParameters).ConfigureAwait(False)
    End Function

    Public Async Function TeacherLookupByTownAsync(Town As String) As Task(Of ServerLKModelListReplyContext(Of Models.LKTeacherModel))
        Dim SQLSelect As String = If(Me.UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        Return Await Me.TeacherLookupAsync(String.Format("Town = '{0}'", Replace(Town, "'", "''")))
    End Function

    ''' <summary>
    ''' Email is matched with the equals operator, so only an email identical to the given text is
    ''' returned.
    ''' </summary>
    Public Async Function TeacherLookupByEmailAsync(Email As String) As Task(Of ServerLKModelListReplyContext(Of Models.LKTeacherModel))
        Dim SQLSelect As String = If(Me.UseMasterDatabase, "tblTeacherMaster", "tblTeacher")
        Return Await Me.TeacherLookupAsync(String.Format("Email = '{0}'", Replace(Email, "'", "''")))
    End Function
End Class
