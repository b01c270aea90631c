' Models a contact tag as a serializable record card: the DataMember properties carry the tag's
' ID, description, text, colour and type, and the overridden base members map each instance to
' table tblContactTag, keyed by ContactTagID.
Imports System.Runtime.Serialization

Public Class ContactTagModel : Inherits Xperios.Core.RecordCardBaseModel
  <DataMember()>
  Public Property ContactTagID As Guid
  <DataMember()>
  Public Property ContactTagDsc As String
  <DataMember()>
  Public Property ContactTag As String
  <DataMember()>
  Public Property ContactTagColour As String
  ''' <summary>
  ''' Holds a ContactTagTypeEnum value as a Byte, so any value from 0 to 255 can be stored, not
  ''' only the defined ones.
  ''' </summary>
  <DataMember()>
  Public Property ContactTagType As Byte

#Region "ContactTagTypeEnum"

  Public Enum ContactTagTypeEnum
    Organisation = 0
    Individual = 1
    Association = 2
    TuitionPupil = 3
    GroupMember = 4
    EventDelegate = 5
    AuditionApplicant = 6
    ExamSessionApplicant = 7
    StudyMember = 8
  End Enum

#End Region


  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      ' The description shown for the record is the tag's own ContactTagDsc, so it stays empty
      ' until that property is set.
      Return ContactTagDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblContactTag"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      ' New assigns a fresh Guid here, so each new tag has a distinct key unless ContactTagID is
      ' later overwritten.
      Return ContactTagID
    End Get
  End Property

  Public Sub New()
    ContactTagID = Guid.NewGuid
    ContactTagDsc = ""
    ContactTag = ""
    ContactTagColour = ""
    ' 0 is Organisation.
    ContactTagType = 0
    ' Archive is inherited from the base model, and new tags start unarchived.
    Archive = False
  End Sub
End Class
