' Holds one diary contact row for serialization. Each column has a private field and a public
' property: the getter returns the field, and the setter passes the column name to SetDataValue as
' a string. Three overrides give the inherited DataObjectArchivableRecordCardRowBase the row key,
' the name of its key column and a display text. Every column property carries DataMember, so the
' serializer works through the properties, while the overrides and backing fields stay out of this
' class's contract. A new instance starts with a fresh DiaryUserID and empty, zero or minimum
' values everywhere else.
Imports System.Runtime.Serialization


''' <summary>
''' Data object used to hold a row from the diary contact table.
''' </summary>
<DataContract()>
Public Class dtoDiaryContact
  Inherits DataObjectArchivableRecordCardRowBase


  ''' <summary>
  ''' The unique identifier of the DiaryContact.
  ''' </summary>
  Public Overrides ReadOnly Property RecordCardID As Guid
    Get
      ' RecordCardID and the DiaryUserID getter read the same field, so the base class and callers
      ' always see the same key.
      Return m_DiaryUserID
    End Get
  End Property

  Public Overrides ReadOnly Property RecordCardIDColumnName As String
    Get
      ' The key column is named by a literal that has to match the one the DiaryUserID setter
      ' passes to SetDataValue; only this text ties the two strings together.
      Return "DiaryUserID"
    End Get
  End Property

  ''' <summary>
  ''' The description of the Diary Contact.
  ''' </summary>
  Public Overrides ReadOnly Property RecordCardDsc As String
    Get
      ' The display text is SessionNo converted with ToString, so SessionNo 3 shows "3" and a new
      ' row shows "0"; rows with equal session numbers show the same text.
      Return SessionNo.ToString
    End Get
  End Property


#Region " Member Variable Declarations "

  ''' <summary>
  ''' Guid.NewGuid runs once per constructed instance, so a new row has a non-empty key before
  ''' anything is assigned. DataContractSerializer does not run field initialisers when it reads an
  ''' instance, so there the field stays Guid.Empty unless the serialized DiaryUserID is applied
  ''' through the setter.
  ''' </summary>
  Private m_DiaryUserID As Guid = Guid.NewGuid
  Private m_DiaryEventID As Guid = Guid.Empty
  Private m_SessionNo As Integer = 0
  Private m_SessionMakeUpNo As Integer = 0
  ''' <summary>
  ''' Nothing for a Date is its default value, which equals Date.MinValue, the unset value used by
  ''' the two pay date fields. A Date is never null, so test for an unset date by comparing with
  ''' Date.MinValue.
  ''' </summary>
  Private m_StartDateTime As DateTime = Nothing
  Private m_Duration As Integer = 0
  Private m_ContactID As Guid = Guid.Empty
  ''' <summary>
  ''' Strings start as "" rather than Nothing, so a fresh row returns no null string until a caller
  ''' assigns one.
  ''' </summary>
  Private m_EntryType As String = ""
  Private m_TravelMileage As Integer = 0
  Private m_PaymentType As String = ""
  Private m_PayScale As Guid = Guid.Empty
  Private m_PayScalePoint As Integer = 0
  Private m_TaskResult As Guid = Guid.Empty
  Private m_AdhocPayment As Integer = 0
  Private m_ExpensePayment As Integer = 0
  Private m_PayAuthorizedBy As Guid = Guid.Empty
  Private m_PayAuthorizedDate As Date = Date.MinValue
  Private m_PayClaimProcessed As Date = Date.MinValue
  Private m_Description As String = ""
  Private m_Subject As String = ""

#End Region

#Region " Data Property declarations "

  ''' <summary>
  ''' DiaryUserID column property
  ''' </summary>
  <DataMember()>
  Public Property DiaryUserID() As Guid
    Get
      Return m_DiaryUserID
    End Get
    Set(value As Guid)
      ' Each setter passes its column name, its backing field and the new value to the inherited
      ' SetDataValue rather than assigning the field. The same pattern holds for every property
      ' below, so renaming a property leaves its column literal unchanged.
      SetDataValue(Of Guid)("DiaryUserID", m_DiaryUserID, value)
    End Set
  End Property

  ''' <summary>
  ''' DiaryEventID column property
  ''' </summary>
  <DataMember()>
  Public Property DiaryEventID() As Guid
    Get
      Return m_DiaryEventID
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("DiaryEventID", m_DiaryEventID, value)
    End Set
  End Property

  ''' <summary>
  ''' SessionNo column property
  ''' </summary>
  <DataMember()>
  Public Property SessionNo() As Integer
    Get
      Return m_SessionNo
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("SessionNo", m_SessionNo, value)
    End Set
  End Property

  ''' <summary>
  ''' SessionMakeUpNo column property
  ''' </summary>
  <DataMember()>
  Public Property SessionMakeUpNo() As Integer
    Get
      Return m_SessionMakeUpNo
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("SessionMakeUpNo", m_SessionMakeUpNo, value)
    End Set
  End Property

  ''' <summary>
  ''' StartDateTime column property
  ''' </summary>
  <DataMember()>
  Public Property StartDateTime() As Date
    Get
      ' Returns Date.MinValue until a start time is assigned, because the field was initialised
      ' with Nothing.
      Return m_StartDateTime
    End Get
    Set(value As Date)
      SetDataValue(Of Date)("StartDateTime", m_StartDateTime, value)
    End Set
  End Property

  ''' <summary>
  ''' Duration column property
  ''' </summary>
  <DataMember()>
  Public Property Duration() As Integer
    Get
      Return m_Duration
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("Duration", m_Duration, value)
    End Set
  End Property

  ''' <summary>
  ''' ContactID column property
  ''' </summary>
  <DataMember()>
  Public Property ContactID() As Guid
    Get
      Return m_ContactID
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("ContactID", m_ContactID, value)
    End Set
  End Property

  ''' <summary>
  ''' EntryType column property
  ''' </summary>
  <DataMember()>
  Public Property EntryType() As String
    Get
      Return m_EntryType
    End Get
    Set(value As String)
      SetDataValue(Of String)("EntryType", m_EntryType, value)
    End Set
  End Property

  ''' <summary>
  ''' TravelMileage column property
  ''' </summary>
  <DataMember()>
  Public Property TravelMileage() As Integer
    Get
      Return m_TravelMileage
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("TravelMileage", m_TravelMileage, value)
    End Set
  End Property

  ''' <summary>
  ''' PaymentType column property
  ''' </summary>
  <DataMember()>
  Public Property PaymentType() As String
    Get
      Return m_PaymentType
    End Get
    Set(value As String)
      SetDataValue(Of String)("PaymentType", m_PaymentType, value)
    End Set
  End Property

  ''' <summary>
  ''' PayScale column property
  ''' </summary>
  <DataMember()>
  Public Property PayScale() As Guid
    Get
      Return m_PayScale
    End Get
    Set(value As Guid)
      ' PayScale holds a Guid reference while PayScalePoint holds an Integer, and neither setter
      ' checks that the point belongs to the scale.
      SetDataValue(Of Guid)("PayScale", m_PayScale, value)
    End Set
  End Property

  ''' <summary>
  ''' PayScalePoint column property
  ''' </summary>
  <DataMember()>
  Public Property PayScalePoint() As Integer
    Get
      Return m_PayScalePoint
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("PayScalePoint", m_PayScalePoint, value)
    End Set
  End Property

  ''' <summary>
  ''' TaskResult column property
  ''' </summary>
  <DataMember()>
  Public Property TaskResult() As Guid
    Get
      Return m_TaskResult
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("TaskResult", m_TaskResult, value)
    End Set
  End Property

  ''' <summary>
  ''' AdhocPayment column property
  ''' </summary>
  <DataMember()>
  Public Property AdhocPayment() As Integer
    Get
      Return m_AdhocPayment
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("AdhocPayment", m_AdhocPayment, value)
    End Set
  End Property

  ''' <summary>
  ''' ExpensePayment column property
  ''' </summary>
  <DataMember()>
  Public Property ExpensePayment() As Integer
    Get
      Return m_ExpensePayment
    End Get
    Set(value As Integer)
      SetDataValue(Of Integer)("ExpensePayment", m_ExpensePayment, value)
    End Set
  End Property

  ''' <summary>
  ''' PayAuthorizedBy column property
  ''' </summary>
  <DataMember()>
  Public Property PayAuthorizedBy() As Guid
    Get
      Return m_PayAuthorizedBy
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("PayAuthorizedBy", m_PayAuthorizedBy, value)
    End Set
  End Property

  ''' <summary>
  ''' PayAuthorizedDate column property
  ''' </summary>
  <DataMember()>
  Public Property PayAuthorizedDate() As Date
    Get
      ' PayAuthorizedDate and PayClaimProcessed both read back Date.MinValue until set, which is
      ' how an unset pay date shows.
      Return m_PayAuthorizedDate
    End Get
    Set(value As Date)
      SetDataValue(Of Date)("PayAuthorizedDate", m_PayAuthorizedDate, value)
    End Set
  End Property

  ''' <summary>
  ''' PayClaimProcessed column property
  ''' </summary>
  <DataMember()>
  Public Property PayClaimProcessed() As Date
    Get
      Return m_PayClaimProcessed
    End Get
    Set(value As Date)
      SetDataValue(Of Date)("PayClaimProcessed", m_PayClaimProcessed, value)
    End Set
  End Property

  ''' <summary>
  ''' Description column property
  ''' </summary>
  <DataMember()>
  Public Property Description() As String
    Get
      Return m_Description
    End Get
    Set(value As String)
      SetDataValue(Of String)("Description", m_Description, value)
    End Set
  End Property

  ''' <summary>
  ''' Subject column property
  ''' </summary>
  <DataMember()>
  Public Property Subject() As String
    Get
      Return m_Subject
    End Get
    Set(value As String)
      SetDataValue(Of String)("Subject", m_Subject, value)
    End Set
  End Property

#End Region

End Class
