' Extends the record card model with a per-instance contact model marked as a data member.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactBaseModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property ContactModel As New ContactModel

End Class
