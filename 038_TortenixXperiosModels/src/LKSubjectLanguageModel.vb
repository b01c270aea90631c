' Links a subject to a language as one serializable row, keyed by SubjectLanguage, which
' ILKRowBaseModel reads back through ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKSubjectLanguageModel
       Inherits BaseModel
       Implements ILKRowBaseModel

#Region "Constructors"

#End Region

       <DataMember()> Public Property SubjectLanguage As Guid
       <DataMember()> Public Property Subject As Guid
       <DataMember()> Public Property Language As Guid
       ''' <summary>
       ''' Set separately from Subject; nothing here keeps the two consistent.
       ''' </summary>
       <DataMember()> Public Property SubjectDsc As String

#Region "ILKRowBaseModel Implementation"
       Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
           Get
               Return SubjectLanguage
           End Get
       End Property

       Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

   End Class
