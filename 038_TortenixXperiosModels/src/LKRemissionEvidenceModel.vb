' Carries one remission-evidence row as properties, with each column's SQL type noted beside it.
' Apart from its own key, the row holds ActivityID plus three optional Guid links that may each be
' empty. ILKRowBaseModel sees only the key, as ID, and the Archive flag.
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

#End Region ' Imports

#Region " LKRemissionEvidenceModel "

Public Class LKRemissionEvidenceModel
  Inherits BaseModel
  Implements ILKRowBaseModel

#Region " Public Properties "

  <DataMember()> Public Property RemissionEvidence As System.Guid       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property ActivityID As System.Guid       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property RemissionEvidenceDsc As String        ' varchar (100, 1)
  <DataMember()> Public Property MediaType As String        ' varchar (50, 1)
  <DataMember()> Public Property FileExtension As String        ' varchar (15, 1)
  <DataMember()> Public Property LinkURL As String        ' varchar (250, 1)
  <DataMember()> Public Property DateEvidenceProvided As Date     ' Date/Time (8 bytes)
  ''' <summary>
  ''' Byte limits this to 0 to 255, the tinyint range.
  ''' </summary>
  <DataMember()> Public Property ServiceTypeCategory As Byte     ' tinyint (1 byte)
  ''' <summary>
  ''' These three Guid? properties can hold no value, unlike the plain Guid columns above, which
  ''' always carry one; this class does not require any of them to be set.
  ''' </summary>
  <DataMember()> Public Property TuitionApplicant As System.Guid?       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property GroupMemberID As System.Guid?       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property HireID As System.Guid?       ' uniqueidentifier (16 bytes)
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive       ' bit (1 byte)
#End Region ' Public Properties

#Region " ILKRowBaseModel, IBaseModel Properties "

  ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return RemissionEvidence
    End Get
  End Property

#End Region ' ILKRowBaseModel, IBaseModel Properties

End Class

#End Region ' LKRemissionEvidenceModel
