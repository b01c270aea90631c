' Carries one report-comment row: its own key, the Guid of its category, the comment text, a
' position and a category description. ILKRowBaseModel sees the key as ID and the Archive flag.
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

#End Region ' Imports

#Region " LKReportCommentModel "

Public Class LKReportCommentModel
  Inherits BaseModel
  Implements ILKRowBaseModel

#Region " Public Properties "

  <DataMember()> Public Property ReportComment As System.Guid       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property ReportCommentCategory As System.Guid       ' uniqueidentifier (16 bytes)
  <DataMember()> Public Property CommentText As String        ' nvarchar (500, 2)
  <DataMember()> Public Property Position As Integer     ' int (4 bytes)
  ''' <summary>
  ''' A separate copy of the category description; nothing in this class keeps it in step with
  ''' ReportCommentCategory.
  ''' </summary>
  <DataMember()> Public Property CategoryDsc As String        ' nvarchar (50, 2)
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive       ' bit (1 byte)
#End Region ' Public Properties

#Region " ILKRowBaseModel, IBaseModel Properties "

  ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return ReportComment
    End Get
  End Property

#End Region ' ILKRowBaseModel, IBaseModel Properties

End Class

#End Region ' LKReportCommentModel
