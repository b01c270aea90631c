' Records a change to one field as its original and new values, both held as strings.
Imports System.ServiceModel
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoAuditDetailModified

      Public Sub New()

      End Sub

      ''' <summary>
      ''' Stores the arguments unchanged. Nothing compares OriginalValue with NewValue, so an entry
      ''' is kept even when the two are equal.
      ''' </summary>
      Public Sub New(FieldName As String,
                     OriginalValue As String,
                     NewValue As String)

          Me.FieldName = FieldName
          Me.OriginalValue = OriginalValue
          Me.NewValue = NewValue

      End Sub

      <DataMember()> _
      Public Property FieldName As String

      <DataMember()> _
      Public Property OriginalValue As String

      <DataMember()> _
      Public Property NewValue As String

  End Class
