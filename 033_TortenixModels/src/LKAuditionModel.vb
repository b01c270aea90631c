' Holds one audition record as plain settable properties and presents it to code that works
' through ILKRowBaseModel, which reads its key from ID and its archived state from Archive. No
' property checks or derives another, apart from ID.
Imports System

Public Class LKAuditionModel : Inherits Xperios.Core.BaseModel : Implements ILKRowBaseModel

  Public Sub New()
    MyBase.New
  End Sub


#Region "Sync"
  Public Property Audition As Guid
  Public Property AuditionDsc As String
  Public Property AuditionCode As String
  Public Property ServiceType As Guid
  Public Property StartDate As Date
  Public Property EndDate As Date
  Public Property FullDsc As String
  Public Property Audience As String
  Public Property ActivitySection As Guid?
  Public Property ActivityLevel As Guid?
  Public Property MinimumRequirements As String
  Public Property Instructions As String
  ''' <summary>
  ''' Byte limits both ages to 0 through 255, and nothing here keeps AgeFrom at or below AgeTo.
  ''' </summary>
  Public Property AgeFrom As Byte
  Public Property AgeTo As Byte
  Public Property Cost As Decimal
  Public Property LedgerCode As Guid
  Public Property AuditionStatus As String
  Public Property VATCode As Guid
  Public Property AdditionalInformationForm As Guid?
  Public Property EvidenceRequired As Boolean
  Public Property EvidenceDsc As String
  Public Property RequestExperience As Boolean
  Public Property RequestReason As Boolean
  Public Property OpenDate As Date
  Public Property CloseDate As Date
  Public Property CourseStartDate As Date?
  Public Property AuditionResultForm As Guid?
  Public Property ImageExists As Boolean
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region

  ''' <summary>
  ''' ID has no storage of its own and returns Audition, so setting Audition is how a row's identity
  ''' is set.
  ''' </summary>
  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return Audition
    End Get
  End Property

End Class
