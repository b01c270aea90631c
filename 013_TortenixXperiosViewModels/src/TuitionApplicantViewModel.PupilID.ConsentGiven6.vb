' Decides whether the PupilID_ConsentGiven6 field is shown. UserCodeCheckVisibility may force it
' on or off; under default rules it is shown in every view mode, and any other result hides it.
Partial Public Class TuitionApplicantViewModel

#Region " Visible "

    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultRules
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    ' Both listed view modes and any unlisted one return True, so default rules
                    ' never hide the field.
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

End Class
