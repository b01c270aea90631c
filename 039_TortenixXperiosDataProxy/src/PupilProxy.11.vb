' Fetches pupil data through the base proxy. One member asks the "Pupil/RequiredConsentQuestions"
' route for a list filtered by pupil ID. Each lookup member builds a filter-expression string and
' passes it to PupilLookupAsync, returning that reply unchanged. Where a column is
' table-qualified, the prefix is tblPupilMaster when UseMasterDatabase is set and tblPupil
' otherwise.
Partial Public Class PupilProxy
    Inherits TortenixBaseProxy
#Region "REQUIRED CONSENT QUESTIONS FOR THIS USER AND THEIR ANSWERS"
    ''' <summary>
    ''' Gets a list of required consent questions for this pupil, alongside their current answer.
    ''' </summary>
    Public Async Function RequiredConsentQuestionsAsync(PupilID As Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.Pupil_RequiredConsentQuestionsModel))
        ' The Guid formats in its default hyphenated 36-character form and is left unquoted here,
        ' unlike the lookup filters below.
        Dim filter As String = String.Format("PupilID={0}", PupilID)
        ' ConfigureAwait(False) lets the rest of the method resume without returning to the
        ' caller's captured context.
        Dim result = Await GetModelListAsync(Of Models.Pupil_RequiredConsentQuestionsModel)("Pupil/RequiredConsentQuestions", filter).ConfigureAwait(False)

        Return result
    End Function
#End Region
#Region "LOOKUPS"
    Public Async Function PupilLookupByContact1RelationshipTypeAsync(Contact1RelationshipType As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKPupilModel))
        ' The prefix is read from UseMasterDatabase on every call, so switching that setting
        ' changes the table that later filters name.
        Dim PupilTable As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' The Guid is wrapped in single quotes, for example tblPupil.Contact1RelationshipType =
        ' '<guid>'.
        Dim sfilter As String = String.Format("{0}.Contact1RelationshipType = '{1}'", PupilTable, Contact1RelationshipType)
        Return Await PupilLookupAsync(sfilter)
    End Function

    Public Async Function PupilLookupByContact2RelationshipTypeAsync(Contact2RelationshipType As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKPupilModel))
        Dim PupilTable As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        Dim sfilter As String = String.Format("{0}.Contact2RelationshipType = '{1}'", PupilTable, Contact2RelationshipType)
        Return Await PupilLookupAsync(sfilter)
    End Function

    Public Async Function PupilLookupByPupilNoAsync(PupilNo As Integer) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKPupilModel))
        Dim PupilTable As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' The table name is concatenated into the format string itself, and the integer is still
        ' quoted, so 42 yields tblPupil.PupilNo = '42'.
        Dim sfilter As String = String.Format(PupilTable & ".PupilNo = '{0}'", PupilNo)
        Return Await PupilLookupAsync(sfilter)
    End Function

    Public Async Function PupilLookupByContactNameContactIDAsync(ContactName As String, ContactID As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKPupilModel))
        Dim PupilTable As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' Single quotes in the name are doubled so the value stays inside its quoted literal, so
        ' O'Neil becomes 'O''Neil'.
        Dim sfilter As String = String.Format("ContactName = '{0}' And ContactID = '{1}'", Replace(ContactName, "'", "''"), ContactID)
        Return Await PupilLookupAsync(sfilter)
    End Function

    Public Async Function PupilLookupByLastNameContactIDAsync(LastName As String, ContactID As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKPupilModel))
        Dim PupilTable As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        Dim sfilter As String = String.Format("LastName = '{0}' And ContactID = '{1}'", Replace(LastName, "'", "''"), ContactID)
        Return Await PupilLookupAsync(sfilter)
    End Function


    Public Async Function PupilLookupByPostCodeAsync(PostCode As String) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKPupilModel))
        Dim PupilTable As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' The same quote doubling applies, and the column is left unqualified by any table prefix.
        Dim sfilter As String = String.Format("PostCode = '{0}'", Replace(PostCode, "'", "''"))
        Return Await PupilLookupAsync(sfilter)
    End Function
#End Region
End Class
