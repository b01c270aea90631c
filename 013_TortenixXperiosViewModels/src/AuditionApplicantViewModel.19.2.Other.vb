Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
    ''' <summary>
    ''' The SEN code is limited to 4 characters.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)> Public ReadOnly Property PupilID_SEN As String
        Get
            ' A non-empty placeholder keeps SEN visible in the designer under the read-mode rule.
            If Bootstrapper.IsDesignMode Then Return "(SEN Value)"
            Return PupilID_PupilLK?.SEN
        End Get
    End Property
    ReadOnly Property PupilID_SEN_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_SEN", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("SEN", "SEN")
        End Get
    End Property
    ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' A missing lookup or empty SEN hides the field in read mode, because
                        ' Nothing equals "" in VB string comparison.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_SEN <> "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
