' Carries one serialized integer, LinesUpdated, which stays at zero until a caller sets it.
Imports Tortenix.Xperios.Core

Public Class School_UpdateLastSLANotificationModel
    Inherits ListBaseModel

#Region "Properties"

    <Runtime.Serialization.DataMember()>
    Public Property LinesUpdated As Integer = 0


#End Region

End Class
