' Carries one remission lookup row as properties, with each column's SQL type noted beside it, and
' exposes its Guid key as ID and its Archive flag through ILKRowBaseModel. The setters do no
' checking of column lengths or value ranges.
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

#End Region ' Imports

#Region " LKRemissionModel "

Public Class LKRemissionModel
  Inherits BaseModel
  Implements ILKRowBaseModel

#Region " Public Properties "

  <DataMember()> Public Property Remission As System.Guid       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property RemissionDsc As String        ' varchar (100, 1)
  <DataMember()> Public Property RemissionFullDsc As String        ' varchar (80, 1)
  <DataMember()> Public Property RemissionType As String        ' varchar (50, 1)
  ''' <summary>
  ''' Single matches the 4-byte SQL real, so values keep only about seven significant digits.
  ''' </summary>
  <DataMember()> Public Property RemissionValue As Single     ' real (4 bytes)
  <DataMember()> Public Property AvailableOnline As Boolean     ' bit (1 byte)
  <DataMember()> Public Property AvailableForSchoolsPortal As Boolean     ' bit (1 byte)
  <DataMember()> Public Property RequestEvidence As Boolean     ' bit (1 byte)
  <DataMember()> Public Property Funding As System.Guid?       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property ServiceTypeCategoryGroup As Integer     ' int (4 bytes)
  <DataMember()> Public Property ServiceType As System.Guid?       ' uniqueidentifier (16 bytes)
  ''' <summary>
  ''' Both school-year bounds are Byte (0 to 255); nothing here checks that FromSchoolYear is not
  ''' above ToSchoolYear.
  ''' </summary>
  <DataMember()> Public Property FromSchoolYear As Byte     ' tinyint (1 byte)
  <DataMember()> Public Property ToSchoolYear As Byte     ' tinyint (1 byte)
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive       ' bit (1 byte)
#End Region ' Public Properties

#Region " ILKRowBaseModel, IBaseModel Properties "

  ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return Remission
    End Get
  End Property

#End Region ' ILKRowBaseModel, IBaseModel Properties

End Class

#End Region ' LKRemissionModel
