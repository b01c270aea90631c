Imports Tortenix.Core

''' <summary>
''' Holds process-wide proxy settings: the target data instance, Prod by default, and the API key.
''' </summary>
Public Class ZendevioProxyHelper
    Public Shared Property DataMgrInstance As DataEnums.DataMgrInstanceEnum = DataEnums.DataMgrInstanceEnum.Prod
    Public Shared Property ZendevioAPIKey() = ""
End Class
