Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

#Region "Get"

    ''' <summary>
    ''' Retrieves a collection of schools by contact name and contact ID with the specified dependants mask.
    ''' </summary>
    Public Async Function GetSchoolByContactNameContactIDAsync(ContactName As String, ContactID As Guid, SchoolDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))
        ' Create request string
        Dim RequestString As String = $"ContactName={Uri.EscapeDataString(If(ContactName, ""))}&ContactID={ContactID}&SchoolDependantsMask={SchoolDependantsMask}"

        ' Get the school list
        Dim Results = Await GetListAsync(Of SchoolModel)("School/GetSchoolByContactNameContactIDAsync", RequestString, UseMaster).ConfigureAwait(False)

        ' Both Guid values are written in their default hyphenated 36-character form. The reply
        ' goes back exactly as GetListAsync produced it, so callers must inspect it themselves.
        Return Results
    End Function

    ''' <summary>
    ''' Retrieves the school associated with the specified PostCode.
    ''' </summary>
    Public Async Function GetSchoolByPostCodeAsync(PostCode As String, SchoolDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))
        ' Create request string
        Dim RequestString As String = $"PostCode={Uri.EscapeDataString(If(PostCode, ""))}&SchoolDependantsMask={SchoolDependantsMask}"

        ' Get the school list
        Dim Results = Await GetListAsync(Of SchoolModel)("School/GetSchoolByPostCodeAsync", RequestString, UseMaster).ConfigureAwait(False)

        ' The postcode is URL-escaped, so the request reads like "PostCode="
        ' followed by that escaped text, then "&SchoolDependantsMask=3" for a mask of 3.
        Return Results
    End Function

    ''' <summary>
    ''' Retrieves the school associated with the specified Zendevio ContactID.
    ''' </summary>
    Public Async Function GetSchoolByZendevioContactIDAsync(ZendevioContactID As Guid, SchoolDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))
        ' Create request string
        Dim RequestString As String = $"ZendevioContactID={ZendevioContactID}&SchoolDependantsMask={SchoolDependantsMask}"

        ' Get the school list
        Dim Results = Await GetListAsync(Of SchoolModel)("School/GetSchoolByZendevioContactIDAsync", RequestString, UseMaster).ConfigureAwait(False)

        ' The reply is returned without any check here, like the other lookups.
        Return Results
    End Function

    ''' <summary>
    ''' Retrieves the school associated with the specified Town.
    ''' </summary>
    Public Async Function GetSchoolByTownAsync(Town As String, SchoolDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))
        ' Create request string
        Dim RequestString As String = $"Town={Uri.EscapeDataString(If(Town, ""))}&SchoolDependantsMask={SchoolDependantsMask}"

        ' Get the school list
        Dim Results = Await GetListAsync(Of SchoolModel)("School/GetSchoolByTownAsync", RequestString, UseMaster).ConfigureAwait(False)

        ' The town text is placed in the request unaltered, and the reply is passed through
        ' unchanged.
        Return Results
    End Function

    ''' <summary>
    ''' Retrieves the school associated with the specified Email.
    ''' </summary>
    Public Async Function GetSchoolByEmailAsync(Email As String, SchoolDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))
        ' Create request string
        Dim RequestString As String = $"Email={Uri.EscapeDataString(If(Email, ""))}&SchoolDependantsMask={SchoolDependantsMask}"

        ' Get the school list
        Dim Results = Await GetListAsync(Of SchoolModel)("School/GetSchoolByEmailAsync", RequestString, UseMaster).ConfigureAwait(False)

        ' The reply is passed through unchanged, so the caller decides what a failed lookup means.
        Return Results
    End Function

    ''' <summary>
    ''' Retrieves the school associated with the specified WorkEmail.
    ''' </summary>
    Public Async Function GetSchoolByWorkEmailAsync(WorkEmail As String, SchoolDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))
        ' Create request string
        Dim RequestString As String = $"WorkEmail={Uri.EscapeDataString(If(WorkEmail, ""))}&SchoolDependantsMask={SchoolDependantsMask}"

        ' Get the school list
        Dim Results = Await GetListAsync(Of SchoolModel)("School/GetSchoolByWorkEmailAsync", RequestString, UseMaster).ConfigureAwait(False)

        ' The reply is passed through unchanged; this lookup uses its own WorkEmail field,
        ' separate from Email.
        Return Results
    End Function

#End Region

#Region "Update"

    ''' <summary>
    ''' Updates the information for the specified school.
    '''</summary>
    Public Async Function UpdateSchoolAsync(SchoolModel As SchoolModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' Update school
        Dim lastUpdate = Await UpdateAsync(Of SchoolModel)("School", SchoolModel, UseMaster).ConfigureAwait(False)

        ' Accept changes if reply is success
        If lastUpdate.Success Then SchoolModel.AcceptAllChanges()

        ' On failure the model keeps its pending changes, so a later call sends them again;
        ' accepting them only after a successful save keeps that retry possible. Because of
        ' ConfigureAwait(False), this may run off the caller's synchronization context.
        Return lastUpdate
    End Function

#End Region

End Class
