' Lines of another version moved out of TuitionApplicantViewModel.7.2.vb (out of the build, see the vbproj)

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Visibility of the ledger code. Unlike the getters below, the Notspecified branch has no
    ''' Return of its own on every path. Whatever it does not reject falls out of the Select to the
    ''' final Return True.
    ''' </summary>
    Public ReadOnly Property HireID_LedgerCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only view mode with no ledger code hides the field. Edit modes, and view
                    ' mode with a value, both leave the Select and reach the Return True after End
                    ' Select.
                    If ViewMode = ViewModeEnum.View Then
                        If HireID_LedgerCode Is Nothing Then
                            Return False
                        End If
                    End If
                ' Any enum value other than the three handled ones hides the field. A new
                ' visibility option stays hidden until a branch is added here.
                Case Else
                    Return False
            End Select
            ' Reached only from the Notspecified branch. Hide, Show and Case Else have already
            ' returned.
            Return True
        End Get
    End Property

End Class
