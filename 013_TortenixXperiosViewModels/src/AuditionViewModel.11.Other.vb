Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.CoreEnums
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.GlobalDefaultsKey
Imports Tortenix.Xperios.Core.Utils.Generic
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionViewModel
        ' Related records are saved only when the last list save succeeded. Otherwise its failing
        ' reply is returned unchanged.
        Return If(ReplyContext.Success, Await SaveRelatedRecordsAsync(), ReplyContext)

End Class
