' Serializable data-contract row for a lookup of related contacts, holding a nullable Guid key and
' name parts.
Imports System.Runtime.Serialization

#Region "Classification"
<Serializable>
<DataContract>
   Public Class dtoContactRelatedLookup
       Inherits Manager.DataObject.DataObjectLookupRowBase

      <DataMember>
       Public Overrides Property ID() As Guid?

      <DataMember>
      Public Property Title As String

      <DataMember>
      Public Property FirstName As String

      <DataMember>
      Public Property LastName As String

      <DataMember>
      Public Property ContactName As String

      ''' <summary>
      ''' Individual is a plain Boolean, so a row that never sets it serializes as False.
      ''' </summary>
      <DataMember>
      Public Property Individual As Boolean

   End Class

#End Region
