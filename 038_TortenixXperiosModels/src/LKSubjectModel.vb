' Holds one subject row as serializable properties, exposing Subject as its ILKRowBaseModel ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKSubjectModel
       Inherits BaseModel
       Implements ILKRowBaseModel

#Region "Constructors"

#End Region

       <DataMember()> Public Property Subject As Guid
       <DataMember()> Public Property SubjectDsc As String
       ''' <summary>
       ''' Nullable, so a subject may carry no resource group at all.
       ''' </summary>
       <DataMember()> Public Property ResourceGroup As Guid?

#Region "ILKRowBaseModel Implementation"
       ''' <summary>
       ''' Read-only view of Subject; change that key to change the ID.
       ''' </summary>
       Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
           Get
               Return Subject
           End Get
       End Property

       Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

   End Class
