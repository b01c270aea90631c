Imports Tortenix.Xperios.Core

Partial Public Class WindowMessage

End Class
