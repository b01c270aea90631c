Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ActivityRate_FreeIfPupilInGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

End Class
