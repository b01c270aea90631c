' Lines of another version moved out of HireViewModel_Partial.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class HireViewModel

    ''' <summary>
    ''' SEN is limited to 4 characters, so it holds a short code rather than free text.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN() As [String]
        Get
            If Bootstrapper.IsDesignMode Then Return "(SEN Value)"
            Return PupilID_PupilLK?.SEN
        End Get
    End Property
    Public ReadOnly Property PupilID_SEN_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_SEN", mystr) = False Then
                Return GalsaniaLanguage.GetLanguageString("SEN", "SEN")
            End If
            Return mystr
        End Get
    End Property
    Public ReadOnly Property PupilID_SEN_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_SEN")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' SEN hides in Find mode when empty or when no pupil lookup is loaded.
                        If PupilID_SEN = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

End Class

End Namespace
