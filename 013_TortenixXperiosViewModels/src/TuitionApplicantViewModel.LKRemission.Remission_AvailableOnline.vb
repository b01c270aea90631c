' Exposes the AvailableOnline flag of the applicant's selected remission record, together with a
' display label and a visibility rule. Reading goes through Remission_RemissionLK, so the flag is
' False when the Remission key matches no lookup record. For both the label and the visibility,
' user code has the first say before the built-in defaults apply.
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "AvailableOnline"

    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property Remission_AvailableOnline() As Boolean
        Get
            ' A fixed False at design time keeps the lookup from being consulted.
            If Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Return If(Remission_RemissionLK Is Nothing, False, Remission_RemissionLK.AvailableOnline)
        End Get
    End Property
#Region " Format "
#End Region

#Region " Label "

    Public ReadOnly Property Remission_AvailableOnline_Label() As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim lbl As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            ' When UserGetLabelDsc reports no override, the localized text for key
            ' "AvailableOnline" is used, with "Available Online" as its default.
            If UserGetLabelDsc("Remission_AvailableOnline", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")

            End If

            Return lbl
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            ' A forced True or False from UserCodeCheckVisibility is returned as is. Default rules
            ' show the field in every view mode, and an unhandled result hides it.
            Select Case UserCodeCheckVisibility("Remission_AvailableOnline")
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
