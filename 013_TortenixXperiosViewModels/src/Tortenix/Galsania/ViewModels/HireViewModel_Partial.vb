Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Each pupil field below follows the same pattern. The value getter reads from
    ''' PupilID_PupilLK, with a fixed placeholder in design mode. The _Label getter returns the
    ''' user's caption override, or the language string. The _Visible getter applies the user's
    ''' visibility setting. DisplayName has only a value getter, with no label or visibility rule.
    ''' </summary>
    Public ReadOnly Property PupilID_DisplayName() As String
        Get
            ' In design mode a fixed placeholder is returned, so the designer never touches
            ' PupilID_PupilLK. At run time the ?. guard returns Nothing when no pupil lookup is
            ' loaded.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' This returns Nothing when no pupil lookup is loaded. DisplayName is not checked
            ' against an empty value anywhere in this file.
            Return PupilID_PupilLK?.DisplayName
        End Get
    End Property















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
