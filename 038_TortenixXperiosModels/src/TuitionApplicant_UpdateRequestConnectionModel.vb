' Carries one count of lines updated, zero by default, in a serializable ListBaseModel subclass.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_UpdateRequestConnectionModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember()>
    Public Property LinesUpdated As Integer = 0

#End Region

End Class
