' Lines of another version moved out of TuitionApplicantViewModel.60.vb (out of the build, see the vbproj)
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

    Public Async Function LoadPhotoConsent(itemType As PupilPoolKeyItemType) As Task(Of ServerReplyContext)
        ' There is no loaded flag here, so every call fetches the consent again.
        Dim consentReply = Await Me.GetItemAsync(Me.TuitionApplicant, itemType)

        Return consentReply
    End Function

End Class
