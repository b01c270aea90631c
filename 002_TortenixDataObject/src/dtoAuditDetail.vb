Imports System.ServiceModel
Imports System.Runtime.Serialization

Public Class dtoAuditDetail

      Public Sub New()

      End Sub

      ''' <summary>
      ''' Stores the values as given, with no trimming or null checks.
      ''' </summary>
      Public Sub New(ByVal Narrative1 As String, ByVal Narrative2 As String, ByVal Narrative3 As String)
          Me.Narrative1 = Narrative1
          Me.Narrative2 = Narrative2
          Me.Narrative3 = Narrative3
      End Sub

      <DataMember()> _
      Public Property Narrative1 As String

      <DataMember()> _
      Public Property Narrative2 As String

      <DataMember()> _
      Public Property Narrative3 As String

  End Class
