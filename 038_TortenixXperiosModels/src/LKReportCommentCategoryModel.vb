' Carries one report-comment category row, a Guid key plus a description, and exposes that key as
' ID and the Archive flag through ILKRowBaseModel.
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

#End Region ' Imports

#Region " LKReportCommentCategoryModel "

Public Class LKReportCommentCategoryModel
  Inherits BaseModel
  Implements ILKRowBaseModel

#Region " Public Properties "

  <DataMember()> Public Property ReportCommentCategory As System.Guid       ' uniqueidentifier (16 bytes)
  ''' <summary>
  ''' nvarchar stores Unicode text, unlike the varchar columns in the other lookup rows.
  ''' </summary>
  <DataMember()> Public Property CategoryDsc As String        ' nvarchar (50, 2)
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive       ' bit (1 byte)
#End Region ' Public Properties

#Region " ILKRowBaseModel, IBaseModel Properties "

  ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return ReportCommentCategory
    End Get
  End Property

#End Region ' ILKRowBaseModel, IBaseModel Properties

End Class

#End Region ' LKReportCommentCategoryModel
