Imports System.Threading.Tasks
Imports Tortenix.Models
Imports Tortenix.Core


Partial Public Class PupilProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Returns the detail for the pupil with a specific email address
    ''' </summary>
    ''' <param name="Email"></param>
    ''' <returns></returns>
    Public Async Function GetPupilByEmailAsync(ByVal Email As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' The criteria is a single "Name=value" string, and the email is URL-escaped. An empty
        ' or Nothing email still sends "Email=".
        Dim objCriteria As String = String.Format("Email={0}", Uri.EscapeDataString(If(Email, "")))
        ' The reply is a list, so a lookup can return no pupils or several, and callers must
        ' handle both.
        Return Await Me.GetListAsync(Of PupilModel)("Pupil/GetPupilByEmailAsync", objCriteria, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns the detail for the pupil with a specific work email address
    ''' </summary>
    ''' <param name="WorkEmail"></param>
    ''' <returns></returns>
    Public Async Function GetPupilByWorkEmailAsync(ByVal WorkEmail As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' This works like the email lookup but matches the work email field. It also returns a
        ' list.
        Dim objCriteria As String = String.Format("WorkEmail={0}", Uri.EscapeDataString(If(WorkEmail, "")))
        Return Await Me.GetListAsync(Of PupilModel)("Pupil/GetPupilByWorkEmailAsync", objCriteria, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Gets the pupil dietary needs JSON for a specific pupil identifier.
    ''' NOTE JSON is returned rather than the object so that the calling code does not need to recognise the object for it to be roundtripped.
    ''' </summary>
    ''' <param name="PupilID">the ID of the pupil to get dietary needs JSON for</param>
    ''' <returns></returns>
    Public Async Function GetPupilDietaryNeedsAsync(ByVal PupilID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' Guid.ToString uses the hyphenated "D" format of 36 characters, so this criteria is
        ' always 8 + 36 = 44 characters long.
        Dim objCriteria As String = "PupilID=" + PupilID.ToString
        ' The JSON comes back as an unparsed string, so this layer never needs the dietary
        ' needs type.
        Return Await Me.GetObjectAsync(Of String)("Pupil/GetPupilDietaryNeedsAsync", objCriteria, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Gets the pupil medical notes JSON for a specific pupil identifier.
    ''' NOTE JSON is returned rather than the object so that the calling code does not need to recognise the object for it to be roundtripped.
    ''' </summary>
    ''' <param name="PupilID">the ID of the pupil to get medical notes JSON for</param>
    ''' <returns></returns>
    Public Async Function GetPupilMedicalNotesAsync(ByVal PupilID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim objCriteria As String = "PupilID=" + PupilID.ToString
        Return Await Me.GetObjectAsync(Of String)("Pupil/GetPupilMedicalNotesAsync", objCriteria, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Gets the pupil medical information XML for a specific pupil identifier.
    ''' </summary>
    ''' <param name="PupilID">the ID of the pupil to get medical information XML for</param>
    ''' <returns></returns>
    Public Async Function GetPupilMedicalInformationXMLAsync(ByVal PupilID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim objCriteria As String = "PupilID=" + PupilID.ToString
        ' The XML is also returned as an unparsed string. Any parsing is left to the caller.
        Return Await Me.GetObjectAsync(Of String)("Pupil/GetPupilMedicalInformationXMLAsync", objCriteria, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Returns the disability notes for a specific pupil
    ''' </summary>
    ''' <param name="PupilID"></param>
    ''' <returns></returns>
    Public Async Function GetPupilDisabilityNoteAsync(ByVal PupilID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))

        Dim objCriteria As String = "PupilID=" + PupilID.ToString
        Return Await Me.GetObjectAsync(Of String)("Pupil/GetPupilDisabilityNoteAsync", objCriteria, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' updates a pupils details
    ''' </summary>
    ''' <param name="PupilModel"></param>
    ''' <returns></returns>
    Public Async Function UpdatePupilAsync(ByVal PupilModel As PupilModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim objRes As ServerReplyContext = Await Me.UpdateAsync("Pupil", PupilModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after the server reports success. On a failed reply, or if
        ' UpdateAsync throws, the model keeps its pending changes so they can be sent again.
        ' Moving this before the call would mark unsaved edits as saved.
        If objRes.Success Then PupilModel.AcceptAllChanges()
        Return objRes
    End Function




End Class
