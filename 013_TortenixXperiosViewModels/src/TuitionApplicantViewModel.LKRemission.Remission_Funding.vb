' Exposes the Funding key of the applicant's selected remission record, together with its label
' and visibility rule. The value comes through Remission_RemissionLK and is Nothing when no record
' matches, which the visibility rule relies on in read-only mode. The label prefers a user
' override to the localized default.
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "Funding"

    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property Remission_Funding() As Guid?
        Get
            ' Design time yields a fixed Guid, so the lookup is not consulted.
            If Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return If(Remission_RemissionLK Is Nothing, Nothing, Remission_RemissionLK.Funding)
        End Get
    End Property

#End Region

#Region " Label "

    Public ReadOnly Property Remission_Funding_Label() As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim lbl As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            ' A label supplied by UserGetLabelDsc wins; otherwise the localized "Funding" text is
            ' used.
            If UserGetLabelDsc("Remission_Funding", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Funding", "Funding")

            End If

            Return lbl
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            ' UserCodeCheckVisibility can force the result; any unhandled value gives False.
            Select Case UserCodeCheckVisibility("Remission_Funding")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultRules
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In read-only mode the field is hidden when there is no funding key,
                            ' but a present key falls through to the True below. Normal and any
                            ' other mode always show the field.
                            If Remission_Funding Is Nothing Then
                                Return False
                            End If
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

End Class
