' Exposes the RequestEvidence flag of the applicant's selected remission record, with its label
' and visibility rule. The flag is read through Remission_RemissionLK and is False when no lookup
' record matches the Remission key. User code may override the label through UserGetLabelDsc and
' the visibility through UserCodeCheckVisibility before the defaults apply.
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "RequestEvidence"

    <VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property Remission_RequestEvidence() As Boolean
        Get
            ' Design time returns False without reading the lookup.
            If Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Return If(Remission_RemissionLK Is Nothing, False, Remission_RemissionLK.RequestEvidence)
        End Get
    End Property
#Region " Format "
#End Region

#Region " Label "

    Public ReadOnly Property Remission_RequestEvidence_Label() As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim lbl As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            ' lbl is filled by reference when an override exists; otherwise the localized
            ' "RequestEvidence" text is used, with "Request Evidence" as its default.
            If UserGetLabelDsc("Remission_RequestEvidence", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")

            End If

            Return lbl
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get
            ' Default rules show the field in read-only, normal and any other view mode. Only a
            ' forced False or an unhandled result hides it.
            Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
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
