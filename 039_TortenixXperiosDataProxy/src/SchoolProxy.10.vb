' Builds lookup filters and request criteria for school queries. Each lookup method turns its
' arguments into an equality filter string and awaits SchoolLookupAsync. The purchase and lesson
' methods instead build key=value criteria text for GetModelListAsync or PostAsync against School
' endpoints. String arguments have their single quotes doubled before they go into a filter.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

    Public Async Function SchoolLookupByZendevioContactIDAsync(ZendevioContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
        ' The column comes from the joined tblContact, so it is not qualified with the school table.
        Dim sTable As String = If(Me.UseMasterDatabase, "tblSchoolMaster", "tblSchool")
        ' The Guid is written in its default hyphenated form, which holds no single quotes, so it
        ' goes into the literal without escaping.
        Return Await SchoolLookupAsync(String.Format("ZendevioContactID = '{0}'", ZendevioContactID))
    End Function

    Public Async Function SchoolLookupByTownAsync(Town As String) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
        Dim sTable As String = If(Me.UseMasterDatabase, "tblSchoolMaster", "tblSchool")
        ' Doubling quotes keeps the value inside its literal, so a town of O'Neill becomes Town =
        ' 'O''Neill'.
        Return Await SchoolLookupAsync(String.Format("Town = '{0}'", Replace(Town, "'", "''")))
    End Function

    Public Async Function SchoolLookupByEmailAsync(Email As String) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
        Dim sTable As String = If(Me.UseMasterDatabase, "tblSchoolMaster", "tblSchool")
        Return Await SchoolLookupAsync(String.Format("Email = '{0}'", Replace(Email, "'", "''")))
    End Function

    Public Async Function SelectPurchaseByAcademicYearAsync(SchoolID As Guid, FromDate As Date, UptoDate As Date) As Task(Of ServerModelListReplyContext(Of School_SelectPurchaseByAcademicYearModel))
        ' Both dates go through ToUniversalTime, which treats an unspecified Kind as local time.
        ' They are then written as yyyy-MM-ddTHH:mm:ss.fffZ, and the quoted literal separators
        ' keep the text the same under any culture.
        Dim sCriteria As String = String.Format("SchoolID={0}&FromDate={1}&UptoDate={2}", SchoolID, FromDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), UptoDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        ' ConfigureAwait(False) lets the continuation run without the caller's synchronization
        ' context.
        Return Await GetModelListAsync(Of School_SelectPurchaseByAcademicYearModel)("School/SelectPurchaseByAcademicYear", sCriteria).ConfigureAwait(False)
    End Function

    Public Async Function SchoolLookupByWorkEmailAsync(WorkEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
        Dim sTable As String = If(Me.UseMasterDatabase, "tblSchoolMaster", "tblSchool")
        ' This matches exact equality on WorkEmail, a separate column from the one the Email
        ' lookup uses.
        Return Await SchoolLookupAsync(String.Format("WorkEmail = '{0}'", Replace(WorkEmail, "'", "''")))
    End Function

    Public Async Function SchoolLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
        Dim sTable As String = If(Me.UseMasterDatabase, "tblSchoolMaster", "tblSchool")
        ' A school matches only if all six columns equal the given values. Individual is stored
        ' as 0 or 1 and compared as a number, and each string has its single quotes doubled.
        Return Await SchoolLookupAsync(String.Format("Individual = {0} And ContactName = '{1}' And FirstName = '{2}' And LastName = '{3}' And Email = '{4}' And FinanceEmail = '{5}'", If(Individual, 1, 0), Replace(ContactName, "'", "''"), Replace(FirstName, "'", "''"), Replace(LastName, "'", "''"), Replace(Email, "'", "''"), Replace(FinanceEmail, "'", "''")))
    End Function

    Public Async Function ProcessUnconfirmedLessons(InTestMode As Boolean) As Task(Of ServerReplyContext)
        ' String.Format writes the Boolean as True or False.
        Dim sCriteria As String = String.Format("InTestMode={0}", InTestMode)
        Return Await PostAsync("School/ProcessUnconfirmedLessons", sCriteria).ConfigureAwait(False)
    End Function

End Class
