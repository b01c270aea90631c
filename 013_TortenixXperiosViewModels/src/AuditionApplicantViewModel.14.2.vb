' Exposes a read-only flag, tagged for the tblDebtor Archive column, reporting whether the linked
' debtor is archived.
Imports System.ComponentModel
Imports System.Drawing
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel


#Region " Debtor Contact Columns "


#Region " Debtor Individual Columns "


#End Region



























































#End Region


    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            ' In design mode this returns False before the debtor lookup is read.
            If Bootstrapper.IsDesignMode Then Return False
            ' If Debtor_DebtorLK is Nothing, the null-conditional yields Nothing and the fallback
            ' returns False.
            Return If(Debtor_DebtorLK?.Archive, False)
        End Get
    End Property



End Class
