' Carries a single integer count, LinesUpdated, which starts at zero.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ConsultationEvent_UpdateLastNotifiedOnEventSessionsModel
    Inherits ListBaseModel

    <DataMember> Public Property LinesUpdated As Integer = 0

End Class
