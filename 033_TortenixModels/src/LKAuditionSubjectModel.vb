' Links one audition to one subject and exposes that link to ILKRowBaseModel consumers.
Imports System

Public Class LKAuditionSubjectModel : Inherits Xperios.Core.BaseModel : Implements ILKRowBaseModel

  Public Sub New()
    MyBase.New
  End Sub

#Region "Sync"
  Public Property AuditionSubject As Guid
  Public Property Audition As Guid
  Public Property Subject As Guid
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

  ''' <summary>
  ''' Reads straight through to AuditionSubject, the link's own key, not to Audition.
  ''' </summary>
  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return AuditionSubject
    End Get
  End Property

End Class
