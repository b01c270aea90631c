''' <summary>
''' Carries one teacher contact's DBS record: identity and contact details, a reference and
''' free-text notes, and nullable dates for the check, for its form being sent and returned, for its
''' submission and for safeguarding training. The constructor gives the contact identifier a fresh
''' GUID and every text field a zero-length string, and every nullable field starts without a value.
''' Each property is a plain read/write wrapper over its field, marked for data-contract
''' serialization, with no checks and no link between fields.
''' </summary>
Public Class Teacher_SelectTeacherDBSInfoModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor"
  Public Sub New()
    MyBase.New

    'Default all property values...
    _ContactID = Guid.NewGuid
    ' Text fields start as zero-length strings rather than Nothing, so string methods can be
    ' called on them before anything is assigned.
    _FirstName = ""
    _LastName = ""
    _WorkEmail = ""
    ' ZendevioContactID starts with no value, whereas ContactID holds a generated GUID from
    ' construction onward unless it is reassigned.
    _ZendevioContactID = Nothing
    _Mobile1 = ""
    _DfEENo = ""
    _DBSCheckRef = ""
    ' The four DBS dates start without a value, so a date that was never recorded reads as
    ' HasValue False rather than as DateTime.MinValue.
    _DBSCheck = Nothing
    _DBSFormSentToContactDate = Nothing
    _DBSFormReturnedFromContactDate = Nothing
    _DBSCheckSubmit = Nothing
    _DBSCheckNotes = ""
    ' ContactName is stored on its own; nothing here builds it from FirstName and LastName, so
    ' changing those leaves it as it was.
    _ContactName = ""
    _SafeguardingTraining = Nothing
  End Sub
#End Region

#Region "Properties"

  ''' <summary>
  ''' The data-contract serializer does not run constructors, so when an instance is read back
  ''' through it, members missing from the payload keep type defaults such as Guid.Empty and Nothing
  ''' instead of the generated GUID and zero-length strings set in New.
  ''' </summary>
  Private _ContactID As System.Guid
  <System.Runtime.Serialization.DataMember()>
  Public Property ContactID() As System.Guid
    Get
      Return Me._ContactID
    End Get
    Set(ByVal value As System.Guid)
      Me._ContactID = value
    End Set
  End Property

  Private _FirstName As String
  <System.Runtime.Serialization.DataMember()>
  Public Property FirstName() As String
    Get
      Return Me._FirstName
    End Get
    Set(ByVal value As String)
      Me._FirstName = value
    End Set
  End Property

  Private _LastName As String
  <System.Runtime.Serialization.DataMember()>
  Public Property LastName() As String
    Get
      Return Me._LastName
    End Get
    Set(ByVal value As String)
      Me._LastName = value
    End Set
  End Property

  Private _WorkEmail As String
  <System.Runtime.Serialization.DataMember()>
  Public Property WorkEmail() As String
    Get
      Return Me._WorkEmail
    End Get
    Set(ByVal value As String)
      Me._WorkEmail = value
    End Set
  End Property

  Private _ZendevioContactID As System.Nullable(Of System.Guid)
  <System.Runtime.Serialization.DataMember()>
  Public Property ZendevioContactID() As System.Nullable(Of System.Guid)
    Get
      Return Me._ZendevioContactID
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      Me._ZendevioContactID = value
    End Set
  End Property

  Private _Mobile1 As String
  <System.Runtime.Serialization.DataMember()>
  Public Property Mobile1() As String
    Get
      Return Me._Mobile1
    End Get
    Set(ByVal value As String)
      Me._Mobile1 = value
    End Set
  End Property

  Private _DfEENo As String
  <System.Runtime.Serialization.DataMember()>
  Public Property DfEENo() As String
    Get
      Return Me._DfEENo
    End Get
    Set(ByVal value As String)
      Me._DfEENo = value
    End Set
  End Property

  Private _DBSCheckRef As String
  <System.Runtime.Serialization.DataMember()>
  Public Property DBSCheckRef() As String
    Get
      Return Me._DBSCheckRef
    End Get
    Set(ByVal value As String)
      Me._DBSCheckRef = value
    End Set
  End Property

  Private _DBSCheck As System.Nullable(Of System.DateTime)
  <System.Runtime.Serialization.DataMember()>
  Public Property DBSCheck() As System.Nullable(Of System.DateTime)
    Get
      Return Me._DBSCheck
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      Me._DBSCheck = value
    End Set
  End Property

  Private _DBSFormSentToContactDate As System.Nullable(Of System.DateTime)
  <System.Runtime.Serialization.DataMember()>
  Public Property DBSFormSentToContactDate() As System.Nullable(Of System.DateTime)
    Get
      Return Me._DBSFormSentToContactDate
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      Me._DBSFormSentToContactDate = value
    End Set
  End Property

  Private _DBSFormReturnedFromContactDate As System.Nullable(Of System.DateTime)
  <System.Runtime.Serialization.DataMember()>
  Public Property DBSFormReturnedFromContactDate() As System.Nullable(Of System.DateTime)
    Get
      Return Me._DBSFormReturnedFromContactDate
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      Me._DBSFormReturnedFromContactDate = value
    End Set
  End Property

  Private _DBSCheckSubmit As System.Nullable(Of System.DateTime)
  <System.Runtime.Serialization.DataMember()>
  Public Property DBSCheckSubmit() As System.Nullable(Of System.DateTime)
    Get
      Return Me._DBSCheckSubmit
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      Me._DBSCheckSubmit = value
    End Set
  End Property

  Private _DBSCheckNotes As String
  <System.Runtime.Serialization.DataMember()>
  Public Property DBSCheckNotes() As String
    Get
      Return Me._DBSCheckNotes
    End Get
    Set(ByVal value As String)
      Me._DBSCheckNotes = value
    End Set
  End Property

  Private _ContactName As String
  <System.Runtime.Serialization.DataMember()>
  Public Property ContactName() As String
    Get
      Return Me._ContactName
    End Get
    Set(ByVal value As String)
      Me._ContactName = value
    End Set
  End Property

  Private _SafeguardingTraining As System.Nullable(Of System.DateTime)
  <System.Runtime.Serialization.DataMember()>
  Public Property SafeguardingTraining() As System.Nullable(Of System.DateTime)
    Get
      Return Me._SafeguardingTraining
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      Me._SafeguardingTraining = value
    End Set
  End Property

#End Region

End Class

''' <summary>
''' Declares no base type and no members, so as shown it stores no items and adds nothing to Object.
''' </summary>
Public Class Teacher_SelectTeacherDBSInfoModelCollection
End Class
