Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.XPerios.Client

Partial Public Class LKActivityRateViewModelCollection
                        ' Without archived rates, the filter text may match either the description
                        ' or the account code, ignoring case.
                        Return VMLK.Where(Function(x) (x.ActivityRateDsc.ToLower.StartsWith(LKFilter.ToLower) OrElse x.AccountCode.ToLower.StartsWith(LKFilter.ToLower)) AndAlso x.Archive = False).Take(LookupTakeNo)

End Class
