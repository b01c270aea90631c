''' <summary>
''' Records when an upload started and when it completed, with a Guid identifier.
''' </summary>
Public Class SyncUploadModel

    Property DateUploadStarted As DateTime
    Property DateUploadCompleted As DateTime
    Property ZendevioID As Guid

End Class
