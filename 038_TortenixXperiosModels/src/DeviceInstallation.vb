' Carries a device's installation id, platform, push channel and tags; tags default to an empty,
' fixed-size array.
Imports Tortenix.Xperios.Core

Public Class DeviceInstallation
    Inherits BaseModel

    Public Property InstallationId As String

    Public Property Platform As String

    Public Property PushChannel As String

    Public Property Tags As IList(Of String) = Array.Empty(Of String)()
End Class
