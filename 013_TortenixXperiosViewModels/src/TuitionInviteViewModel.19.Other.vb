' Lines of another version moved out of TuitionInviteViewModel.19.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.Core

Partial Public Class TuitionInviteViewModel

    <VSEditor("tblTuitionApplicant", "RemissionAmt")>
    Public ReadOnly Property TuitionApplicant_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                If objLK Is Nothing Then Return Nothing
                Return objLK.RemissionAmt
            End If

        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_RemissionAmt_Formatted As String
        Get
            Dim strReturn = ""
            If Not UserGetFormattedValue("TuitionApplicant_RemissionAmt", strReturn) Then
                strReturn = String.Format("{0:c}", [TuitionApplicant_RemissionAmt])
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_RemissionAmt_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_RemissionAmt", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        ' A zero remission amount, or a missing record, hides the field in VIEW
                        ' mode.
                        Return If([TuitionApplicant_RemissionAmt] = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
