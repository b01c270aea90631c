' Declares a read-only view of a relationship type over an LKRelationshipTypeModel, with a
' description, a position and a parent, guardian or carer flag.
Imports System
Imports Tortenix.Xperios.Models

Public Interface ILKRelationshipTypeViewModel
    Inherits ILKBaseViewModel

    Property LKRelationshipTypeModel As LKRelationshipTypeModel

    ReadOnly Property RelationshipTypeDsc As String
    ''' <summary>
    ''' A plain Integer, and the interface enforces no uniqueness or range.
    ''' </summary>
    ReadOnly Property Position As Integer
    ReadOnly Property ParentGuardianCarer As Boolean

End Interface
