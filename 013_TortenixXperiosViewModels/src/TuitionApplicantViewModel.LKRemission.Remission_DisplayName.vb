' Returns the display name of the applicant's selected remission record via Remission_RemissionLK.
' It returns Nothing when no record matches and a fixed placeholder at design time.
Partial Public Class TuitionApplicantViewModel

#Region "DisplayName"

    Public ReadOnly Property Remission_DisplayName() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            End If

            Return If(Remission_RemissionLK Is Nothing, Nothing, Remission_RemissionLK.DisplayName)
        End Get
    End Property

#End Region

End Class
