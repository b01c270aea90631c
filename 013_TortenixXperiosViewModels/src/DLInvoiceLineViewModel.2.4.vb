' Decides whether the invoice line's Narrative field is visible: a user-code visibility setting
' overrides everything, and Auto falls back to view mode and content.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel

    Public Overloads Overrides ReadOnly Property Narrative_Visible As Boolean
        Get
            ' Hidden and Show decide outright, ignoring view mode and narrative text.
            Select Case MyBase.UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        ' Design mode shows the field even when the narrative is empty.
                        Case TortenixCoreEnums.ViewModeEnum.Design
                            Return True
                        Case Else
                            ' An empty or Nothing narrative hides the field in Auto mode.
                            If Narrative = "" Then Return False Else Return True
                    End Select
                ' Any other visibility value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
