' Exposes the ServiceType key of the applicant's selected remission record, read through
' Remission_RemissionLK and Nothing when no record matches. It also supplies a label that prefers
' a user override from UserGetLabelDsc to the localized "Service Type" text.
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "ServiceType"

    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property Remission_ServiceType() As Guid?
        Get
            ' Design time returns a fixed Guid without reading the lookup.
            If Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return If(Remission_RemissionLK Is Nothing, Nothing, Remission_RemissionLK.ServiceType)
        End Get
    End Property

#End Region

#Region " Label "

    Public ReadOnly Property Remission_ServiceType_Label() As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim lbl As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            If UserGetLabelDsc("Remission_ServiceType", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")

            End If

            Return lbl
        End Get
    End Property

#End Region

End Class
