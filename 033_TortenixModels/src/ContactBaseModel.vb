' A record-card model carrying one contact, which the constructor creates so it starts out
' populated.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class ContactBaseModel
    Inherits RecordCardBaseModel

    Public Sub New()
        Me.ContactModel = New ContactModel
    End Sub

    <DataMember()>
    Public Property ContactModel As ContactModel

End Class
