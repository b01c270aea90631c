' Describes a department record for data-contract serialization: a GUID key and a description,
' which the record-card overrides expose as the unique ID and display text, alongside a fixed
' table name.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class DepartmentModel
  Inherits RecordCardBaseModel

#Region "Public Properties"
  <DataMember()>
  Public Property Department As System.Guid

  <DataMember()>
  Public Property DepartmentDsc As String

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return Me.DepartmentDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblDepartment"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As System.Guid
    Get
      Return Me.Department
    End Get
  End Property
#End Region

#Region "Public Methods"
  Public Sub New()
    ' Each new instance gets a fresh GUID key, an empty description and an unarchived state.
    MyBase.New
    'Defaults:
    Department = Guid.NewGuid
    DepartmentDsc = ""
    Archive = False
  End Sub

#End Region


End Class
