Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ViewModels.XperiosLanguage

Partial Public Class ApplicationLineViewModel
    ''' <summary>
    ''' Text field like UPID. Blank or Nothing hides it in View mode under the default rule.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SEN Value)"
            Return PupilID_PupilLK?.SEN
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_SEN", Label) = False Then Label = GetLanguageString("SEN", "SEN")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_SEN = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
