' Records one field and the value it was given when an audited record was created. Both are
' strings, so any typed value must be converted first.
Imports System.ServiceModel
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoAuditDetailCreated

      Public Sub New()

      End Sub

      Public Sub New(ByVal FieldName As String, ByVal Value As String)
          Me.FieldName = FieldName
          Me.Value = Value
      End Sub

      <DataMember()>
      Public Property FieldName As String

      <DataMember()>
      Public Property Value As String

  End Class
