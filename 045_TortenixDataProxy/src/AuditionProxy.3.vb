' Async audition calls that forward lookups and updates to the generic request helpers inherited
' from TortenixBaseProxy. Each read method builds a query string from its arguments and passes it
' to GetListAsync or GetObjectAsync, along with a fixed "Audition/..." route and the UseMaster
' flag. The update method sends the model through UpdateAsync and then acts on the reply's Success
' flag.
Imports System
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Threading.Tasks
Partial Public Class AuditionProxy
Inherits TortenixBaseProxy

#Region "Async Members"
        Async Function GetAuditionByAuditionCodeAsync(ByVal AuditionCode As System.String,ByVal AuditionDependantsMask As System.Int32,Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionModel))
            ' A Nothing code is replaced by an empty string first, because Uri.EscapeDataString
            ' throws on Nothing. Escaping stops characters such as & or = in the code from
            ' splitting the query. For example, code "A&B" with mask 3 gives
            ' "AuditionCode=A%26B&AuditionDependantsMask=3".
            Dim spcQueryString As String = String.Format("AuditionCode={0}&AuditionDependantsMask={1}", _
            Uri.EscapeDataString(If(AuditionCode, "")), AuditionDependantsMask)
            ' ConfigureAwait(False) means the continuation does not resume on the caller's
            ' synchronization context. The reply is returned as the helper produced it.
            Return Await GetListAsync(Of AuditionModel)("Audition/GetAuditionByAuditionCodeAsync",spcQueryString, UseMaster).ConfigureAwait(False)
        End Function

        ''' <summary>
        ''' Gets the audition full Dsc
        ''' </summary>
        Async Function GetAuditionFullDscAsync(ByVal Audition As System.Guid,Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
            ' Guid.ToString() uses the hyphenated format, which holds only hex digits and hyphens,
            ' so this value is safe in a URL without escaping. The four text getters below build
            ' their query the same way.
            Dim spcQueryString As String = "Audition=" + Audition.ToString()
            Return Await GetObjectAsync(Of String)("Audition/GetAuditionFullDscAsync",spcQueryString, UseMaster).ConfigureAwait(False)
        End Function

        ''' <summary>
        ''' Gets the audition Audience.
        ''' </summary>
        Async Function GetAuditionAudienceAsync(ByVal Audition As System.Guid,Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
            Dim spcQueryString As String = "Audition=" + Audition.ToString()
            Return Await GetObjectAsync(Of String)("Audition/GetAuditionAudienceAsync",spcQueryString, UseMaster).ConfigureAwait(False)
        End Function

        ''' <summary>
        ''' Gets the audition minimum requirements.
        ''' </summary>
        Async Function GetAuditionMinimumRequirementsAsync(ByVal Audition As System.Guid,Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
            Dim spcQueryString As String = "Audition=" + Audition.ToString()
            Return Await GetObjectAsync(Of String)("Audition/GetAuditionMinimumRequirementsAsync",spcQueryString, UseMaster).ConfigureAwait(False)
        End Function

        ''' <summary>
        ''' Gets the audition instructions.
        ''' </summary>
        Async Function GetAuditionInstructionsAsync(ByVal Audition As System.Guid,Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
            Dim spcQueryString As String = "Audition=" + Audition.ToString()
            Return Await GetObjectAsync(Of String)("Audition/GetAuditionInstructionsAsync",spcQueryString, UseMaster).ConfigureAwait(False)
        End Function

        ''' <summary>
        ''' Gets the audition evidence Dsc.
        ''' </summary>
        Async Function GetAuditionEvidenceDscAsync(ByVal Audition As System.Guid,Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
            Dim spcQueryString As String = "Audition=" + Audition.ToString()
            Return Await GetObjectAsync(Of String)("Audition/GetAuditionEvidenceDscAsync",spcQueryString, UseMaster).ConfigureAwait(False)
        End Function

        Async Function UpdateAuditionAsync(ByVal AuditionModel As AuditionModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
Dim cmdReply As ServerReplyContext = Await UpdateAsync(Of AuditionModel)("Audition", AuditionModel, UseMaster).ConfigureAwait(False)
            ' AcceptAllChanges runs only when the server reports success. On failure the model is
            ' left as it was, and the reply is returned for the caller to inspect.
            If cmdReply.Success Then
                AuditionModel.AcceptAllChanges()
            End If
            Return cmdReply
        End Function
#End Region
End Class
