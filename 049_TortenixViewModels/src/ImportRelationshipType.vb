' Carries one imported relationship type: a Guid key and description.
Option Strict On

Public Class ImportRelationshipType
    Implements IImportLinkedList

    Public Property RelationshipType As Guid
    Public Property RelationshipTypeDsc As String
End Class
