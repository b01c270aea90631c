' Carries one report-discipline row, a Guid key and a description of up to 1000 Unicode
' characters, and exposes the key as ID and the Archive flag through ILKRowBaseModel.
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

#End Region ' Imports

#Region " LKReportDisciplineModel "

Public Class LKReportDisciplineModel
  Inherits BaseModel
  Implements ILKRowBaseModel

#Region " Public Properties "

  <DataMember()> Public Property ReportDiscipline As System.Guid       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property DisciplineDsc As String        ' nvarchar (1000, 2)
  ''' <summary>
  ''' Archive is declared without DataMember, unlike the columns above, and is reached through the
  ''' interface.
  ''' </summary>
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive       ' bit (1 byte)
#End Region ' Public Properties

#Region " ILKRowBaseModel, IBaseModel Properties "

  ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return ReportDiscipline
    End Get
  End Property

#End Region ' ILKRowBaseModel, IBaseModel Properties

End Class

#End Region ' LKReportDisciplineModel
