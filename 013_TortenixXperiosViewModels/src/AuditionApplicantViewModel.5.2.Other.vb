Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class AuditionApplicantViewModel
    ' AndAlso stops PrimaryKey being read when no debtor is loaded. A loaded debtor whose key no
    ' longer matches Debtor_DebtorLK_FK counts as stale and is loaded again, so a change of
    ' debtor is picked up on the next call.
    If Debtor_DebtorLK IsNot Nothing AndAlso Debtor_DebtorLK.PrimaryKey = Me.Debtor_DebtorLK_FK Then Return
    Await LoadPupilDebtorAsync()


End Class
