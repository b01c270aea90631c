' Carries one relationship-type lookup row as properties, with each column's SQL type noted beside
' it. Through ILKRowBaseModel it offers its Guid key as ID and its Archive flag, so generic lookup
' code can handle it like the other rows.
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

#End Region ' Imports

#Region " LKRelationshipTypeModel "

Public Class LKRelationshipTypeModel
  Inherits BaseModel
  Implements ILKRowBaseModel

#Region " Public Properties "

  <DataMember()> Public Property RelationshipType As System.Guid       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property RelationshipTypeDsc As String        ' varchar (100, 1)
  <DataMember()> Public Property Position As Integer     ' int (4 bytes)
  <DataMember()> Public Property ParentGuardianCarer As Boolean     ' bit (1 byte)
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive       ' bit (1 byte)
#End Region ' Public Properties

#Region " ILKRowBaseModel, IBaseModel Properties "

  ''' <summary>
  ''' Reads RelationshipType live, so ID follows any change to the key.
  ''' </summary>
  ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return RelationshipType
    End Get
  End Property

#End Region ' ILKRowBaseModel, IBaseModel Properties

End Class

#End Region ' LKRelationshipTypeModel
