' Compiled only when Disable_Xperience is undefined, these proxy methods fetch pupil data in two
' ways. Lookups build a SQL-style filter string from their arguments and hand it to
' PupilLookupAsync, doubling single quotes in string arguments so each stays inside its quoted
' literal. The other methods call a named Pupil route through GetModelListAsync or GetObjectAsync,
' passing a query-style parameter string.
#If Not Disable_Xperience Then
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilProxy

    Inherits TortenixBaseProxy

#Region " Lookup "

    Public Async Function PupilLookupByZendevioContactIDAsync(ZendevioContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        ' The contact columns come from the joined tblContact, which the pupil table lacks, so
        ' they are not prefixed with the pupil table name.
        Dim TableName As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' A Guid prints as hex digits and hyphens with no quote character, so it is wrapped in
        ' quotes without any escaping.
        Return Await PupilLookupAsync($"ZendevioContactID = '{ ZendevioContactID }'")

    End Function

    Public Async Function PupilLookupByTownAsync(Town As String) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim TableName As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' Doubling single quotes keeps the value inside its literal; for example, a Town of
        ' O'Brien becomes the condition Town = 'O''Brien'.
        Return Await PupilLookupAsync($"Town = '{ Replace(Town, "'", "''") }'")

    End Function

    Public Async Function PupilLookupByEmailAsync(Email As String) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim TableName As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        Return Await PupilLookupAsync($"Email = '{ Replace(Email, "'", "''") }'")

    End Function

    Public Async Function PupilLookupByWorkEmailAsync(WorkEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim TableName As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        Return Await PupilLookupAsync($"WorkEmail = '{ Replace(WorkEmail, "'", "''") }'")

    End Function


#End Region
#Region " SelectIncompleteConsents "

    Public Async Function SelectIncompleteConsentsAsync() As Task(Of ServerModelListReplyContext(Of Pupil_SelectIncompleteConsentsModel))

        ' The route takes no arguments, so an empty parameter string is sent.
        Dim Params As String = $""
        ' Because of ConfigureAwait(False), the code after the await does not need to resume on
        ' the caller's synchronization context.
        Return Await GetModelListAsync(Of Pupil_SelectIncompleteConsentsModel)($"Pupil/SelectIncompleteConsents", Params).ConfigureAwait(False)

    End Function

#End Region
#Region " PupilLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmail "

    Public Async Function PupilLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim TableName As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' All six conditions must match exactly. Individual is stored as 0 or 1 and compared as a
        ' number, and an empty argument matches only an empty column value.
        Return Await PupilLookupAsync(($"Individual = { If(Individual, 1, 0) } And ContactName = '{ Replace(ContactName, "'", "''") }' And FirstName = '{ Replace(FirstName, "'", "''") }' And LastName = '{ Replace(LastName, "'", "''") }' And Email = '{ Replace(Email, "'", "''") }' And FinanceEmail = '{ Replace(FinanceEmail, "'", "''") }'"))

    End Function

#End Region
#Region " Pupil_CheckForUpdateOfInfoRequired "

    Public Async Function Pupil_CheckForUpdateOfInfoRequiredAsync(PupilID As Guid, ServiceType As Guid) As Task(Of ServerObjectReplyContext(Of Boolean))

        ' Each Guid prints in hyphenated hex form and needs no URL encoding, and the two
        ' parameters are joined with an ampersand.
        Dim Params = $"PupilID={ PupilID }&ServiceType={ ServiceType }"
        ' The server's answer comes back as a single Boolean inside the reply context.
        Return Await GetObjectAsync(Of Boolean)($"Pupil/Pupil_CheckForUpdateOfInfoRequired", Params).ConfigureAwait(False)

    End Function

#End Region

End Class
#End If
