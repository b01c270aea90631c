' Carries one repairer row as properties, with each column's SQL type noted beside it: names,
' contact details, a postal address and flags. ILKRowBaseModel sees only RepairerID, as ID, and
' the Archive flag.
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

#End Region ' Imports

#Region " LKRepairerModel "

Public Class LKRepairerModel
  Inherits BaseModel
  Implements ILKRowBaseModel

#Region " Public Properties "

  <DataMember()> Public Property RepairerID As System.Guid       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property ContactName As String        ' varchar (100, 1)
  <DataMember()> Public Property FirstName As String        ' varchar (80, 1)
  <DataMember()> Public Property LastName As String        ' varchar (100, 1)
  ''' <summary>
  ''' Individual and BlockAllCommunication are plain Booleans, so each is always True or False and
  ''' never missing.
  ''' </summary>
  <DataMember()> Public Property Individual As Boolean     ' bit (1 byte)
  ''' <summary>
  ''' Email allows up to 1000 characters in its column, far wider than the other text fields; this
  ''' class does not trim or check it.
  ''' </summary>
  <DataMember()> Public Property Email As String        ' varchar (1000, 1)
  <DataMember()> Public Property Mobile1 As String        ' varchar (50, 1)
  ''' <summary>
  ''' The only nullable column in this row; the other Guid, RepairerID, always holds a value.
  ''' </summary>
  <DataMember()> Public Property ZendevioContactID As System.Guid?       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property AddressLine1 As String        ' varchar (150, 1)
  <DataMember()> Public Property AddressLine2 As String        ' varchar (150, 1)
  <DataMember()> Public Property Town As String        ' varchar (100, 1)
  <DataMember()> Public Property County As String        ' varchar (100, 1)
  <DataMember()> Public Property PostCode As String        ' varchar (10, 1)
  <DataMember()> Public Property BlockAllCommunication As Boolean     ' bit (1 byte)
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive       ' bit (1 byte)
#End Region ' Public Properties

#Region " ILKRowBaseModel, IBaseModel Properties "

  ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return RepairerID
    End Get
  End Property

#End Region ' ILKRowBaseModel, IBaseModel Properties

End Class

#End Region ' LKRepairerModel
