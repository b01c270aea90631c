' Wraps read-only pupil queries: each method formats its parameters into an ampersand-joined query
' string and passes it, with a route and the UseMaster flag, to the inherited GetListAsync or
' GetAsync. Each call awaits without resuming on the caller's context. The methods keep no state
' of their own.
Partial Public Class PupilProxy
    Inherits TortenixBaseProxy

#Region "Retrieval"

    Public Async Function GetPupilListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.PupilModel))
        ' Booleans format as True or False, so true, 20 and 10 send
        ' IncludeArchive=True&Offset=20&Take=10. Offset and Take pass through unchecked.
        Dim arguments As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of Models.PupilModel)("Pupil/GetPupilListAsync", arguments, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetPupilAsync(ByVal PupilID As Guid, ByVal IncludeContact As Boolean, Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelReplyContext(Of Models.PupilModel))
        Dim arguments As String = String.Format("PupilID={0}&IncludeContact={1}", PupilID, IncludeContact)
        ' Unlike the list calls, the route is plain Pupil with no action name, and a single model
        ' reply is returned rather than a list.
        Return Await GetAsync(Of Models.PupilModel)("Pupil", arguments, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "Query Pupils By Disability"

    ''' <summary>
    ''' Each disability query repeats one pattern: the slot number appears in the method name, the
    ''' query key and the route, so a new slot needs all three changed together.
    ''' </summary>
    Public Async Function GetPupilByDisability6Async(ByVal Disability6 As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.PupilModel))
        ' A Guid formats in its hyphenated form without braces, so it needs no escaping in the
        ' query string.
        Dim arguments As String = String.Format("Disability6={0}", Disability6)
        Return Await GetListAsync(Of Models.PupilModel)("Pupil/GetPupilByDisability6Async", arguments, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetPupilByDisability7Async(ByVal Disability7 As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.PupilModel))
        Dim arguments As String = String.Format("Disability7={0}", Disability7)
        Return Await GetListAsync(Of Models.PupilModel)("Pupil/GetPupilByDisability7Async", arguments, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetPupilByDisability8Async(ByVal Disability8 As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.PupilModel))
        Dim arguments As String = String.Format("Disability8={0}", Disability8)
        Return Await GetListAsync(Of Models.PupilModel)("Pupil/GetPupilByDisability8Async", arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Slots 1 and 2 work exactly like 6 to 8.
    ''' </summary>
    Public Async Function GetPupilByDisability1Async(ByVal Disability1 As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.PupilModel))
        Dim arguments As String = String.Format("Disability1={0}", Disability1)
        Return Await GetListAsync(Of Models.PupilModel)("Pupil/GetPupilByDisability1Async", arguments, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetPupilByDisability2Async(ByVal Disability2 As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.PupilModel))
        Dim arguments As String = String.Format("Disability2={0}", Disability2)
        Return Await GetListAsync(Of Models.PupilModel)("Pupil/GetPupilByDisability2Async", arguments, UseMaster).ConfigureAwait(False)
    End Function

#End Region

End Class
