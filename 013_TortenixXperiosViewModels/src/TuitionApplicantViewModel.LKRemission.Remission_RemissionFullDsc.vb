' Exposes the full description of the applicant's selected remission record, declared through
' VSEditor with a 500-character maximum, plus its label and visibility rule. The text is read
' through Remission_RemissionLK and is Nothing when no record matches. The label prefers a user
' override from UserGetLabelDsc to the localized "Remission Full" text.
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "RemissionFullDsc"

    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property Remission_RemissionFullDsc() As String
        Get
            ' Design time returns placeholder text instead of reading the lookup.
            If Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(RemissionFullDsc Value)"
            End If

            Return If(Remission_RemissionLK Is Nothing, Nothing, Remission_RemissionLK.RemissionFullDsc)
        End Get
    End Property
#Region " Format "
#End Region

#Region " Label "

    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim lbl As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            If UserGetLabelDsc("Remission_RemissionFullDsc", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")

            End If

            Return lbl
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            ' A forced result from UserCodeCheckVisibility is returned as is; an unhandled one
            ' hides the field.
            Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultRules
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In read-only mode an empty description hides the field. Because VB's
                            ' = treats a Nothing string as "", a missing record hides it too.
                            ' Otherwise control falls through to True.
                            If Remission_RemissionFullDsc = "" Then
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


#End Region

End Class
