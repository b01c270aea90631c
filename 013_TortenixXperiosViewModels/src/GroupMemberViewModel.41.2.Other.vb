Imports System.Collections.Concurrent
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices

Partial Public Class GroupMemberViewModel
    <Tortenix.Core.VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SEN Value)"
            Else
                Return PupilID_PupilLK?.SEN
            End If

        End Get
    End Property
    Public ReadOnly Property PupilID_SEN_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_SEN", s) Then
            Else
                s = Xperios.ViewModels.XperiosLanguage.GetLanguageString("SEN", "SEN")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If PupilID_SEN = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
End Class
