Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.Enums
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
#Region " ServiceType_SLASignRequestReminderPeriod "

    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Visible As Boolean
        Get
            Dim Result As Boolean
            ' UserCodeCheckVisibility is consulted first, and its No or Yes answer overrides the
            ' default rule. Any other return value matches no Case, so Result stays False and the
            ' field is hidden.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SLASignRequestReminderPeriod))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under Default, View mode hides an empty value. Every other mode shows the
                    ' field, so it can still be edited.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing with Nothing tests for the type's default value, so in View
                        ' mode a default value such as zero hides the field, as an empty one
                        ' would.
                        If ServiceType_SLASignRequestReminderPeriod = Nothing Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
            End Select
            Return Result
        End Get
    End Property


#End Region
End Class
