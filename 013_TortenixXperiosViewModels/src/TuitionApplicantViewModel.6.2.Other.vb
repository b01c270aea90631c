' Lines of another version moved out of TuitionApplicantViewModel.6.2.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class TuitionApplicantViewModel

    <VSEditor("tblHire", "LedgerCode")>
    Public ReadOnly Property HireID_LedgerCode() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The value is Nothing when there is no hire or no ledger code.
            Return HireID_HireLK?.LedgerCode
        End Get
    End Property
    Public ReadOnly Property HireID_LedgerCode_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("HireID_LedgerCode", dsc) Then dsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return dsc
        End Get
    End Property

End Class
