' Six asynchronous list lookups for teacher records, each filtered by one Guid key. Every method
' formats that key and the TeacherDependantsMask integer into a two-pair query string. It then
' passes that string, a route of the form Teacher/<method name> and the UseMaster flag to the
' inherited GetListAsync, and returns that call's reply unchanged. The methods share no state and
' need no call order. Only the parameter name, the route and the method name differ between them.
Imports Tortenix.Core
Imports Tortenix.Models
Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' UseMaster defaults to False and is forwarded untouched. The reply is a list context, so
    ''' callers read results as a list.
    ''' </summary>
    Public Async Function GetTeacherByFacultyAsync(ByVal Faculty As Guid,
                                                   ByVal TeacherDependantsMask As Integer,
                                                   Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        ' String.Format renders the Guid in its default hyphenated form of 8-4-4-4-12 hex digits,
        ' which needs no URL escaping. With a mask of 3 this gives "Faculty=<hyphenated
        ' guid>&TeacherDependantsMask=3".
        Dim Args As String = String.Format("Faculty={0}&TeacherDependantsMask={1}",
                                           Faculty, TeacherDependantsMask)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context. The route string here and in the sibling methods is built by
        ' hand, so renaming a method does not change the route it calls.
        Return Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByFacultyAsync", Args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherByLineManagerAsync(ByVal LineManager As Guid,
                                                ByVal TeacherDependantsMask As Integer,
                                                Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim Args As String = String.Format("LineManager={0}&TeacherDependantsMask={1}",
                                           LineManager, TeacherDependantsMask)
        Return Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByLineManagerAsync", Args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherByTeacherContractAsync(ByVal TeacherContract As Guid,
                                                            ByVal TeacherDependantsMask As Integer,
                                                            Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim Args As String = String.Format("TeacherContract={0}&TeacherDependantsMask={1}",
                                           TeacherContract, TeacherDependantsMask)
        Return Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByTeacherContractAsync", Args, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetTeacherByBOPALocalAuthorityAsync(ByVal BOPALocalAuthority As Guid,
                                                            ByVal TeacherDependantsMask As Integer,
                                                            Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim Args As String = String.Format("BOPALocalAuthority={0}&TeacherDependantsMask={1}",
                                           BOPALocalAuthority, TeacherDependantsMask)
        Return Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByBOPALocalAuthorityAsync", Args, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetTeacherByJobRoleAsync(ByVal JobRole As Guid,
                                                   ByVal TeacherDependantsMask As Integer,
                                                   Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim Args As String = String.Format("JobRole={0}&TeacherDependantsMask={1}",
                                           JobRole, TeacherDependantsMask)
        Return Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByJobRoleAsync", Args, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' A lookup by TeacherID still goes through GetListAsync, so even a single teacher arrives
    ''' wrapped in the list reply context.
    ''' </summary>
    Public Async Function GetTeacherByTeacherIDAsync(ByVal TeacherID As Guid,
                                                     ByVal TeacherDependantsMask As Integer,
                                                     Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim Args As String = String.Format("TeacherID={0}&TeacherDependantsMask={1}",
                                           TeacherID, TeacherDependantsMask)
        Return Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByTeacherIDAsync", Args, UseMaster).ConfigureAwait(False)
    End Function
End Class
