Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class VisionAssignmentProxy
    Inherits TortenixBaseProxy

#Region " Get VisionAssignment "

  ''' <summary>
  ''' This subroutine gets the list of all VisionAssignments
  ''' </summary>
  ''' <returns>
  ''' A class that describes what has happened to the server as well as a list of VisionAssignment entities that represent what is in
  ''' the data store.
  ''' </returns>
  ''' <remarks>
  ''' This subroutine gets a list of VisionAssignment
  ''' </remarks>
  Public Async Function Select_VisionAssignmentByTeacherAsync(
    ByVal TeacherID As Guid,
    ByVal VisionPeriod As Guid,
    Optional ByVal UseMaster As Boolean = False
    ) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByTeacherModel))

    'Make the params for the call
    Dim QueryParams As String = String.Format("TeacherID={0}&VisionPeriod={1}", TeacherID, VisionPeriod)

    ' Each Guid formats as 36 hex digits and hyphens, so the query string needs no URL escaping.
    ' ConfigureAwait(False) keeps the continuation off the caller's synchronization context.
    Return Await GetListAsync(Of VisionAssignment_Select_VisionAssignmentByTeacherModel)("VisionAssignment/Select_VisionAssignmentByTeacherAsync", QueryParams, UseMaster).ConfigureAwait(False)
  End Function

    ''' <summary>
    ''' This subroutine gets list of VisionAssignmentModel
    ''' </summary>
    ''' <returns>
    ''' A class that describes what has happened to the server as well as a list of VisionAssignment entities
    ''' </returns>
    ''' <remarks>
    ''' This subroutine gets a list of VisionAssignment
    ''' </remarks>
    Public Async Function GetVisionAssignmentListAsync(
    ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer,
    Optional ByVal UseMaster As Boolean = False
    ) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))

        'Make the params for the call
        Dim QueryParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        ' IncludeArchive formats as "True" or "False". Offset and Take are sent exactly as given
        ' with no range check here, for example "IncludeArchive=False&Offset=40&Take=20".
        Return Await GetListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentListAsync", QueryParams, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' This subroutine gets a VisionAssignment
    ''' </summary>
    ''' <param name="VisionAssignment">The VisionAssignment's primary key for selecting the correct VisionAssignment</param>
    ''' <param name="VisionAssignmentDependantsMask">The associated VisionAssignmentModels to join into the result</param>
    ''' <returns>A class that describes what has happened to the server as well as the requested VisionAssignment</returns>
    ''' <remarks>
    ''' This procedure gets a VisionAssignmentModel
    ''' </remarks>
    Public Async Function GetVisionAssignmentAsync(
      ByVal VisionAssignment As Guid, ByVal VisionAssignmentDependantsMask As Integer,
      Optional ByVal UseMaster As Boolean = False
      ) As Task(Of ServerModelReplyContext(Of VisionAssignmentModel))

        'Make the params for the call
        Dim QueryParams As String = String.Format("VisionAssignment={0}&VisionAssignmentDependantsMask={1}", VisionAssignment, VisionAssignmentDependantsMask)

        ' Unlike the list calls, this one goes to the bare "VisionAssignment" route through
        ' GetAsync, so the reply carries a single model rather than a list.
        Return Await GetAsync(Of VisionAssignmentModel)("VisionAssignment", QueryParams, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Gets every assignment for one teacher as a list. The dependants mask is sent unchanged as an
    ''' integer, and this proxy never reads its bits.
    ''' </summary>
    Public Async Function GetVisionAssignmentByTeacherIDAsync(
        ByVal TeacherID As Guid, ByVal VisionAssignmentDependantsMask As Integer,
        Optional ByVal UseMaster As Boolean = False
        ) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))

        'Make the params for the call
        Dim QueryParams As String = String.Format("TeacherID={0}&VisionAssignmentDependantsMask={1}", TeacherID, VisionAssignmentDependantsMask)

        Return Await GetListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentByTeacherIDAsync", QueryParams, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Same shape as the teacher lookup, but the key is sent as the Moderator parameter.
    ''' </summary>
    Public Async Function GetVisionAssignmentByModeratorAsync(
        ByVal Moderator As Guid, ByVal VisionAssignmentDependantsMask As Integer,
        Optional ByVal UseMaster As Boolean = False
        ) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))

        'Make the params for the call
        Dim QueryParams As String = String.Format("Moderator={0}&VisionAssignmentDependantsMask={1}", Moderator, VisionAssignmentDependantsMask)

        Return Await GetListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentByModeratorAsync", QueryParams, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Same shape as the teacher lookup, but the key is sent as the Partner parameter.
    ''' </summary>
    Public Async Function GetVisionAssignmentByPartnerAsync(
        ByVal Partner As Guid, ByVal VisionAssignmentDependantsMask As Integer,
        Optional ByVal UseMaster As Boolean = False
        ) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))

        'Make the params for the call
        Dim QueryParams As String = String.Format("Partner={0}&VisionAssignmentDependantsMask={1}", Partner, VisionAssignmentDependantsMask)

        Return Await GetListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentByPartnerAsync", QueryParams, UseMaster).ConfigureAwait(False)

    End Function

#End Region

End Class
