' Fetches this view model's GroupEquipmentOrder from the server by handing it to the base class's
' item fetch.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class GroupEquipmentOrderViewModel




#Region "Server Operations"

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Forwards the caller's dependants mask unchanged, which is 0 when omitted, and returns
        ' the base call's reply context as is.
        Return Await MyBase.GetItemAsync(Me.GroupEquipmentOrder, IncludeDependantsMask)

    End Function

#End Region 'Server Operations

#Region "Client Operations"

#End Region 'Client Operations

End Class
