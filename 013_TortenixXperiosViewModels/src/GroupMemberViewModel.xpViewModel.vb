' Exposes the linked progressed-from group member's VAT rate as a read-only value, plus a display
' string that lets a user formatting hook override default conversion.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class GroupMemberViewModel

















    <VSEditor("tblGroupMember", "VATRate")>
    Public ReadOnly Property ProgressedFrom_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing linked member yields 0 instead of failing.
            Return If(ProgressedFrom_GroupMemberLK?.VATRate, 0.0F)
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATRate_Formatted As String
        Get
            Dim lsValue As String = ""
            ' When the hook reports False, lsValue is replaced by plain conversion; e.g. 0.2
            ' becomes "0.2".
            If UserGetFormattedValue(NameOf(ProgressedFrom_VATRate), lsValue) = False Then
                lsValue = String.Format("{0}", ProgressedFrom_VATRate)
            End If
            Return lsValue
        End Get
    End Property

End Class
