#If Not Disable_Xperience Then
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilProxy

    Inherits TortenixBaseProxy

#Region " Lookup "

    Public Async Function PupilLookupByZendevioContactIDAsync(ZendevioContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        ' The column prefix follows UseMasterDatabase, so the filter names the same table the
        ' lookup reads.
        Dim TableName As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' A Guid is formatted as hex digits and hyphens, so it needs no quote doubling.
        Return Await PupilLookupAsync($"{ TableName }.ZendevioContactID = '{ ZendevioContactID }'")

    End Function

    Public Async Function PupilLookupByTownAsync(Town As String) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim TableName As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' Single quotes are doubled so the town stays inside the quoted literal, e.g. O'Neill
        ' becomes O''Neill.
        Return Await PupilLookupAsync($"{ TableName }.Town = '{ Replace(Town, "'", "''") }'")

    End Function

    Public Async Function PupilLookupByEmailAsync(Email As String) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim TableName As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        Return Await PupilLookupAsync($"{ TableName }.Email = '{ Replace(Email, "'", "''") }'")

    End Function

    Public Async Function PupilLookupByWorkEmailAsync(WorkEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim TableName As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        Return Await PupilLookupAsync($"{ TableName }.WorkEmail = '{ Replace(WorkEmail, "'", "''") }'")

    End Function


#End Region
#Region " SelectIncompleteConsents "

    Public Async Function SelectIncompleteConsentsAsync() As Task(Of ServerModelListReplyContext(Of Pupil_SelectIncompleteConsentsModel))

        ' This endpoint takes no parameters.
        Dim Params As String = $""
        Return Await GetModelListAsync(Of Pupil_SelectIncompleteConsentsModel)($"Pupil/SelectIncompleteConsents", Params).ConfigureAwait(False)

    End Function

#End Region
#Region " PupilLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmail "

    Public Async Function PupilLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim TableName As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' All six conditions must match exactly. Individual is written as True or False, and
        ' an empty argument matches only an empty column value.
        Return Await PupilLookupAsync(($"{ TableName }.Individual = '{ Individual }' And { TableName }.ContactName = '{ Replace(ContactName, "'", "''") }' And { TableName }.FirstName = '{ Replace(FirstName, "'", "''") }' And { TableName }.LastName = '{ Replace(LastName, "'", "''") }' And { TableName }.Email = '{ Replace(Email, "'", "''") }' And { TableName }.FinanceEmail = '{ Replace(FinanceEmail, "'", "''") }'"))

    End Function

#End Region
#Region " Pupil_CheckForUpdateOfInfoRequired "

    Public Async Function Pupil_CheckForUpdateOfInfoRequiredAsync(PupilID As Guid, ServiceType As Guid) As Task(Of ServerObjectReplyContext(Of Boolean))

        ' Both Guids format as hex digits and hyphens, so they need no URL encoding in the
        ' query string.
        Dim Params = $"PupilID={ PupilID }&ServiceType={ ServiceType }"
        Return Await GetObjectAsync(Of Boolean)($"Pupil/Pupil_CheckForUpdateOfInfoRequired", Params).ConfigureAwait(False)

    End Function

#End Region

End Class
#End If
