' Exposes the short description of the applicant's selected remission record, declared through
' VSEditor with a maximum length of 50, along with its label and visibility rule. The value is
' read through Remission_RemissionLK and is Nothing when no record matches. The label uses a user
' override when one is present, and otherwise the localized "Remission" text.
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "RemissionDsc"

    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc() As String
        Get
            ' Design time returns placeholder text instead of reading the lookup.
            If Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(RemissionDsc Value)"
            End If

            Return If(Remission_RemissionLK Is Nothing, Nothing, Remission_RemissionLK.RemissionDsc)
        End Get
    End Property
#Region " Format "
#End Region

#Region " Label "

    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim lbl As String = ""

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
            If UserGetLabelDsc("Remission_RemissionDsc", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")

            End If

            Return lbl
        End Get
    End Property

#End Region

#Region " Visible "

    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            ' A forced True or False from UserCodeCheckVisibility wins; any other unhandled result
            ' hides the field.
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultRules
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' VB's = treats a Nothing string as equal to "", so in read-only mode
                            ' the field is also hidden when no remission record is found.
                            ' Otherwise control falls through to True.
                            If Remission_RemissionDsc = "" Then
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
