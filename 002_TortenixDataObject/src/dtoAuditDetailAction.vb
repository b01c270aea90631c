' Pairs a description with a string value as a serializable audit detail. The parameterless
' constructor leaves both properties Nothing until they are set.
Imports System.ServiceModel
Imports System.Runtime.Serialization

<DataContract()> _
Public Class dtoAuditDetailAction

      Public Sub New()

      End Sub

      Public Sub New(ByVal Description As String, ByVal Value As String)
          Me.Description = Description
          Me.Value = Value
      End Sub

      <DataMember()> _
      Public Property Description As String

      <DataMember()> _
      Public Property Value As String

  End Class
