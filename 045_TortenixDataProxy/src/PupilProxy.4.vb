Option Strict On
Option Explicit On
Option Infer Off

Imports Newtonsoft.Json

Imports Tortenix.Core
Imports Tortenix.Models
Partial Public Class PupilProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Returns a list of <see cref="PupilModel"/>s asynchronously.
    ''' </summary>
    ''' <param name="Contact2RelationshipType"></param>
    ''' <param name="UseMaster"></param>
    ''' <returns></returns>
    Public Async Function GetPupilByContact2RelationshipTypeAsync(Contact2RelationshipType As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' A Guid interpolates in its default "D" form: 32 hex digits in 8-4-4-4-12 groups joined
        ' by hyphens, with no braces.
        Dim arguments As String = $"Contact2RelationshipType={Contact2RelationshipType}"
        ' ConfigureAwait(False) means the code after the await may resume off the caller's
        ' context. Callers that touch UI state must marshal back themselves.
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByContact2RelationshipTypeAsync", arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a list of <see cref="PupilModel"/>s asynchronously.
    ''' </summary>
    ''' <param name="Disability5"></param>
    ''' <param name="UseMaster"></param>
    ''' <returns></returns>
    Public Async Function GetPupilByDisability5Async(Disability5 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        Dim arguments As String = $"Disability5={Disability5}"
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByDisability5Async", arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a list of <see cref="PupilModel"/>s asynchronously.
    ''' </summary>
    ''' <param name="PupilNo"></param>
    ''' <param name="UseMaster"></param>
    ''' <returns></returns>
    Public Async Function GetPupilByPupilNoAsync(PupilNo As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' Even a lookup by a single pupil number returns a list reply, the same as every other
        ' criterion here.
        Dim arguments As String = $"PupilNo={PupilNo}"
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByPupilNoAsync", arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a list of <see cref="PupilModel"/>s asynchronously.
    ''' </summary>
    ''' <param name="ContactName"></param>
    ''' <param name="ContactID"></param>
    ''' <param name="UseMaster"></param>
    ''' <returns></returns>
    Public Async Function GetPupilByContactNameContactIDAsync(ContactName As String, ContactID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' Both values go in one query string joined by "&" with the name first. A Nothing
        ' ContactName interpolates as empty, giving "ContactName=&ContactID=…".
        Dim arguments As String = $"ContactName={Uri.EscapeDataString(If(ContactName, ""))}&ContactID={ContactID}"
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByContactNameContactIDAsync", arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a list of <see cref="PupilModel"/>s asynchronously.
    ''' </summary>
    ''' <param name="PostCode"></param>
    ''' <param name="UseMaster"></param>
    ''' <returns></returns>
    Public Async Function GetPupilByPostCodeAsync(PostCode As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' A Nothing PostCode interpolates as an empty string, so the request still carries
        ' "PostCode=" with no value rather than failing here.
        Dim arguments As String = $"PostCode={Uri.EscapeDataString(If(PostCode, ""))}"
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByPostCodeAsync", arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a list of <see cref="PupilModel"/>s asynchronously.
    ''' </summary>
    ''' <param name="ZendevioContactID"></param>
    ''' <param name="UseMaster"></param>
    ''' <returns></returns>
    Public Async Function GetPupilByZendevioContactIDAsync(ZendevioContactID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        Dim arguments As String = $"ZendevioContactID={ZendevioContactID}"
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByZendevioContactIDAsync", arguments, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a list of <see cref="PupilModel"/>s asynchronously.
    ''' </summary>
    ''' <param name="Town"></param>
    ''' <param name="UseMaster"></param>
    ''' <returns></returns>
    Public Async Function GetPupilByTownAsync(Town As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' As with PostCode, a Nothing Town is sent as "Town=" with nothing after it.
        Dim arguments As String = $"Town={Uri.EscapeDataString(If(Town, ""))}"
        Return Await GetListAsync(Of PupilModel)("Pupil/GetPupilByTownAsync", arguments, UseMaster).ConfigureAwait(False)
    End Function

End Class
