' Each lookup turns one Guid into a "Field=value" filter string and passes it, with a route named
' after the method and the UseMaster flag, to the inherited GetListAsync. The list reply of
' TuitionApplicantModel is returned unchanged, and the methods share no state or call order.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

#Region "Select"

    ''' <summary>
    ''' UseMaster is only forwarded, so its effect is whatever GetListAsync gives it.
    ''' </summary>
    Public Async Function GetTuitionApplicantByTeacherIDAsync(TeacherID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim xFilterString As String

        ' String.Format writes the Guid in its default hyphenated form, so the filter reads
        ' "TeacherID=" followed by 36 characters of hex digits and hyphens.
        xFilterString = String.Format("TeacherID={0}", TeacherID)
        ' ConfigureAwait(False) lets the code after the await resume without returning to the
        ' caller's synchronization context.
        Return Await Me.GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByTeacherIDAsync", xFilterString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetTuitionApplicantByBookerAsync(Booker As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim xFilterString As String

        ' The text before "=" names the field to filter on, so changing it changes what is matched
        ' while the route stays the same.
        xFilterString = String.Format("Booker={0}", Booker)
        Return Await Me.GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByBookerAsync", xFilterString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetTuitionApplicantByInterestSourceAsync(InterestSource As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim xFilterString As String

        xFilterString = String.Format("InterestSource={0}", InterestSource)
        Return Await Me.GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByInterestSourceAsync", xFilterString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetTuitionApplicantByProspectusItemAsync(ProspectusItem As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim xFilterString As String

        xFilterString = String.Format("ProspectusItem={0}", ProspectusItem)
        ' The route and the filter prefix are written separately, so renaming one does not rename
        ' the other.
        Return Await Me.GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByProspectusItemAsync", xFilterString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetTuitionApplicantByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim xFilterString As String

        xFilterString = String.Format("AdditionalInformationForm={0}", AdditionalInformationForm)
        Return Await Me.GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByAdditionalInformationFormAsync", xFilterString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetTuitionApplicantByHireInformationFormAsync(HireInformationForm As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim xFilterString As String

        xFilterString = String.Format("HireInformationForm={0}", HireInformationForm)
        ' Like the lookups above it, this returns the reply object as is, with no check of the
        ' result here.
        Return Await Me.GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByHireInformationFormAsync", xFilterString, UseMaster).ConfigureAwait(False)
    End Function

#End Region

End Class
