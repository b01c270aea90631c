Imports Newtonsoft.Json
Imports Tortenix.Core


Public Class LKGroupMemberModel
  Inherits BaseModel
  Implements ILKRowBaseModel

#Region "Properties"

  ''' <summary>
  ''' Holds one group-member row as flat properties and exposes its key and archive flag through
  ''' ILKRowBaseModel. It repeats every field of syncGroupMemberModel and adds a group description,
  ''' service type, first and last name, a communication block flag and Archive.
  ''' </summary>
  Public Property GroupMemberID As Guid
  Public Property GroupID As Guid
  Public Property PupilID As Guid
  Public Property Status As String
  ''' <summary>
  ''' StartDate and FinishDate may each be Nothing, so an open-ended membership needs no placeholder
  ''' date.
  ''' </summary>
  Public Property StartDate As Nullable(Of Date)
  Public Property FinishDate As Nullable(Of Date)
  Public Property [Subject] As Nullable(Of Guid)
  Public Property Part As String
  Public Property MemberNo As String
  Public Property Notes As String
  Public Property Booker As Nullable(Of Guid)
  Public Property LeaveReason As Nullable(Of Guid)
  Public Property ApplicationDateTime As Date
  Public Property ApplicationRef As String
  Public Property AdditionalInformationForm As Nullable(Of Guid)
  Public Property AdditionalInformationXML As String
  Public Property AuditionApplicant As Nullable(Of Guid)
  Public Property InvoiceTransID As Nullable(Of Guid)
  Public Property Debtor As Nullable(Of Guid)
  Public Property Tags As String
  ''' <summary>
  ''' The fields from here to BlockAllCommunication do not appear in syncGroupMemberModel, so any
  ''' copy between the two drops them.
  ''' </summary>
  Public Property GroupDsc As String
  Public Property ServiceType As Guid
  Public Property FirstName As String
  Public Property LastName As String
  Public Property BlockAllCommunication As Boolean
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region

  ''' <summary>
  ''' The interface ID is GroupMemberID, so two instances with the same member key count as the same
  ''' row.
  ''' </summary>
  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return GroupMemberID
    End Get
  End Property

End Class
