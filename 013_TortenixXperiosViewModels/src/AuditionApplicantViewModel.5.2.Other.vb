Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class AuditionApplicantViewModel
  ''' <summary>
  ''' Loads the debtor only when none is loaded or the loaded one belongs to a different key.
  ''' Await this before reading the Debtor_ properties, which return Nothing while no debtor is
  ''' loaded.
  ''' </summary>
  Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
    ' AndAlso stops PrimaryKey being read when no debtor is loaded. A loaded debtor whose key no
    ' longer matches Debtor_DebtorLK_FK counts as stale and is loaded again, so a change of
    ' debtor is picked up on the next call.
    If Debtor_DebtorLK IsNot Nothing AndAlso Debtor_DebtorLK.PrimaryKey = Me.Debtor_DebtorLK_FK Then Return
    Await LoadPupilDebtorAsync()
  End Function


End Class
