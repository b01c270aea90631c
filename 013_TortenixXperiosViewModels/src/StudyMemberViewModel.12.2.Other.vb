
Partial Public Class StudyMemberViewModel
    <Core.VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property [PupilID_SEN]() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(" & "SEN Value" & ")"
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.SEN
        End Get
    End Property
    Public ReadOnly Property [PupilID_SEN_Label]() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_SEN", strResult) = False Then
                Return XperiosLanguage.GetLanguageString("SEN", "SEN")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property [PupilID_SEN_Visible]() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_SEN")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode_RecordView
                            ' As with LastName, a Nothing value counts as empty and hides the
                            ' field in record view only.
                            If Me.PupilID_SEN = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

End Class
