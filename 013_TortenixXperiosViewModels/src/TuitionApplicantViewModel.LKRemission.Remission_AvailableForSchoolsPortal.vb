' Exposes the AvailableForSchoolsPortal flag of the applicant's selected remission lookup record,
' with its display label and visibility rule. The value is read through Remission_RemissionLK, so
' it is False whenever no record matches. The label takes a user override from UserGetLabelDsc
' first and falls back to a localized string. Visibility lets UserCodeCheckVisibility force the
' answer before the default rules apply.
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "AvailableForSchoolsPortal"

    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal() As Boolean
        Get
            ' At design time a fixed False is returned, so the lookup is never touched.
            If Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Return If(Remission_RemissionLK Is Nothing, False, Remission_RemissionLK.AvailableForSchoolsPortal)
        End Get
    End Property
#Region " Format "
#End Region

#Region " Label "

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label() As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim lbl As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            ' UserGetLabelDsc fills lbl by reference and returns True when an override exists;
            ' otherwise the language string for the key is used, with the English text as its
            ' default.
            If UserGetLabelDsc("Remission_AvailableForSchoolsPortal", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")

            End If

            Return lbl
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            ' A result outside the three handled values falls through to False. Under default
            ' rules the field is shown in every view mode, including modes not listed.
            Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultRules
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#End Region

End Class
