' Carries one row linking a report discipline to a report comment by Guid, and exposes its own key
' as ID and the Archive flag through ILKRowBaseModel.
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

#End Region ' Imports

#Region " LKReportDisciplineCommentModel "

Public Class LKReportDisciplineCommentModel
  Inherits BaseModel
  Implements ILKRowBaseModel

#Region " Public Properties "

  <DataMember()> Public Property ReportDisciplineComment As System.Guid       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property ReportDiscipline As System.Guid       ' uniqueidentifier (16 bytes)
  ''' <summary>
  ''' Nullable, unlike ReportDiscipline, so a row may name a discipline while holding no comment.
  ''' </summary>
  <DataMember()> Public Property ReportComment As System.Guid?       ' uniqueidentifier (16 bytes)
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive       ' bit (1 byte)
#End Region ' Public Properties

#Region " ILKRowBaseModel, IBaseModel Properties "

  ''' <summary>
  ''' Returns the row's own key, not either of the linked Guids.
  ''' </summary>
  ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return ReportDisciplineComment
    End Get
  End Property

#End Region ' ILKRowBaseModel, IBaseModel Properties

End Class

#End Region ' LKReportDisciplineCommentModel
