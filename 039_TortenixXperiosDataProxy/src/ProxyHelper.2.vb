Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class ProxyHelper

End Class
