' Fetches lists of SchoolModel records filtered by one key each: a category, type, local
' authority, school ID, ward or DFE number. Every method formats its key and SchoolDependantsMask
' into a query string, passes it with a "School/" route named after the method to the inherited
' GetListAsync, and returns that reply unchanged. UseMaster is passed straight through. The
' methods share no state, so they can be called in any order.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' SchoolDependantsMask is sent as a plain integer, and its meaning is left to the receiving
    ''' end.
    ''' </summary>
    Public Async Function GetSchoolBySchoolCategoryAsync(SchoolCategory As Guid,
                                  SchoolDependantsMask As Integer,
                                  Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))

        ' A Guid formats in its default hyphenated form (8-4-4-4-12 hex digits), so it needs no
        ' URL escaping, unlike the string key in GetSchoolByDFENumberAsync.
        Dim Parameters As String = String.Format("SchoolCategory={0}&SchoolDependantsMask={1}", SchoolCategory, SchoolDependantsMask)

        ' ConfigureAwait(False) lets the continuation run on any thread rather than the caller's
        ' synchronization context, which the code after the await does not need.
        Dim ret = Await GetListAsync(Of SchoolModel)("School/GetSchoolBySchoolCategoryAsync", Parameters, UseMaster).ConfigureAwait(False)

        Return ret

    End Function

    Public Async Function GetSchoolBySchoolTypeAsync(SchoolType As Guid,
                                  SchoolDependantsMask As Integer,
                                  Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))

        Dim Parameters As String = String.Format("SchoolType={0}&SchoolDependantsMask={1}", SchoolType, SchoolDependantsMask)

        Dim ret = Await GetListAsync(Of SchoolModel)("School/GetSchoolBySchoolTypeAsync", Parameters, UseMaster).ConfigureAwait(False)

        Return ret

    End Function


    Public Async Function GetSchoolByLocalAuthorityAsync(LocalAuthority As Guid,
                                  SchoolDependantsMask As Integer,
                                  Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))

        Dim Parameters As String = String.Format("LocalAuthority={0}&SchoolDependantsMask={1}", LocalAuthority, SchoolDependantsMask)

        Dim ret = Await GetListAsync(Of SchoolModel)("School/GetSchoolByLocalAuthorityAsync", Parameters, UseMaster).ConfigureAwait(False)

        Return ret

    End Function

    ''' <summary>
    ''' Returns a list reply even for a single school ID, the same shape as the other lookups.
    ''' </summary>
    Public Async Function GetSchoolBySchoolIDAsync(SchoolID As Guid,
                                  SchoolDependantsMask As Integer,
                                  Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))

        Dim Parameters As String = String.Format("SchoolID={0}&SchoolDependantsMask={1}", SchoolID, SchoolDependantsMask)

        Dim ret = Await GetListAsync(Of SchoolModel)("School/GetSchoolBySchoolIDAsync", Parameters, UseMaster).ConfigureAwait(False)

        Return ret

    End Function

    Public Async Function GetSchoolByWardAsync(Ward As Guid,
                                               SchoolDependantsMask As Integer,
                                               Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))

        Dim Parameters As String = String.Format("Ward={0}&SchoolDependantsMask={1}", Ward, SchoolDependantsMask)

        Dim ret = Await GetListAsync(Of SchoolModel)("School/GetSchoolByWardAsync", Parameters, UseMaster).ConfigureAwait(False)

        Return ret

    End Function

    ''' <summary>
    ''' The only lookup keyed by a String rather than a Guid.
    ''' </summary>
    Public Async Function GetSchoolByDFENumberAsync(DFENumber As String,
                                                    SchoolDependantsMask As Integer,
                                                    Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolModel))

        ' DFENumber is a String, URL-escaped; Nothing becomes an empty value, giving
        ' "DFENumber=&SchoolDependantsMask=...".
        Dim Parameters As String = String.Format("DFENumber={0}&SchoolDependantsMask={1}", Uri.EscapeDataString(If(DFENumber, "")), SchoolDependantsMask)

        ' The escaping matters here because a DFE number containing & or = would otherwise split
        ' or corrupt the query string.
        Dim ret = Await GetListAsync(Of SchoolModel)("School/GetSchoolByDFENumberAsync", Parameters, UseMaster).ConfigureAwait(False)

        Return ret

    End Function

End Class
