' Exposes a pupil's SEN value to the view along with a caption and a visibility flag. The flag
' reads the value itself, so all three properties depend on PupilID_PupilLK and the current
' ViewMode.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Public Partial Class EventDelegateViewModel















    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SEN Value)"
            ' The null-conditional yields Nothing when no pupil is loaded.
            Return PupilID_PupilLK?.SEND
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Label() As String
        Get
            Dim s As String = ""
            ' A label from the user hook wins; otherwise the language lookup falls back to the
            ' text SEN.
            If UserGetLabelDsc("PupilID_SEN", s) = False Then
                s = XperiosLanguage.GetLanguageString("SEN", "SEN")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        ' In VB, Nothing = "" is True, so a missing pupil hides the field too.
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_SEN = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                ' Any other visibility result hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property






































End Class
