Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ContactViewModel
        Dim rslt As ServerReplyContext = Await Me.SaveChildVMListAsync()

End Class
