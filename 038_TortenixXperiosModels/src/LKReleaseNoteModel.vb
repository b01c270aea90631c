' Carries one release-note lookup row as properties, with each column's SQL type noted beside it,
' and exposes its key and Archive flag through ILKRowBaseModel.
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

#End Region ' Imports

#Region " LKReleaseNoteModel "

Public Class LKReleaseNoteModel
  Inherits BaseModel
  Implements ILKRowBaseModel

#Region " Public Properties "

  <DataMember()> Public Property ReleaseNote As System.Guid       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property ReleaseNoteDsc As String        ' varchar (100, 1)
  ''' <summary>
  ''' Visual Basic Date is System.DateTime, matching the 8-byte SQL date/time column.
  ''' </summary>
  <DataMember()> Public Property ReleaseNoteDate As Date     ' Date/Time (8 bytes)
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive       ' bit (1 byte)
#End Region ' Public Properties

#Region " ILKRowBaseModel, IBaseModel Properties "

  ''' <summary>
  ''' Returns ReleaseNote on each read, so no separate ID is stored.
  ''' </summary>
  ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return ReleaseNote
    End Get
  End Property

#End Region ' ILKRowBaseModel, IBaseModel Properties

End Class

#End Region ' LKReleaseNoteModel
