' Declares serializable data carriers: an address, a pair of contact records with a merge flag, a
' single contact's details, and two publish-profile rows. The first three classes only keep values
' in private fields behind public properties. The two profile classes derive from
' DataObjectRowBase and send every property write through the base's SetDataValue. A merge set
' holds two contact records, so serializing it also serializes both nested contacts.
Imports System.Runtime.Serialization

''' <summary>
''' Because of the DataContract attribute, only the members marked DataMember are part of the
''' serialized form. No setter checks its value, so any string, including Nothing, is stored and
''' returned unchanged.
''' </summary>
<DataContract()>
Public Class dtoAddress

    Private m_Postcode As String
    <DataMember()>
    Public Property Postcode() As String
        Get
            Return Me.m_Postcode
        End Get
        Set(ByVal value As String)
            Me.m_Postcode = value
        End Set
    End Property

    Private m_AddressLine1 As String
    <DataMember()>
    Public Property AddressLine1() As String
        Get
            Return Me.m_AddressLine1
        End Get
        Set(ByVal value As String)
            Me.m_AddressLine1 = value
        End Set
    End Property

    Private m_AddressLine2 As String
    <DataMember()>
    Public Property AddressLine2() As String
        Get
            Return Me.m_AddressLine2
        End Get
        Set(ByVal value As String)
            Me.m_AddressLine2 = value
        End Set
    End Property

    Private m_Town As String
    <DataMember()>
    Public Property Town() As String
        Get
            Return Me.m_Town
        End Get
        Set(ByVal value As String)
            Me.m_Town = value
        End Set

    End Property
    Private m_County As String
    <DataMember()>
    Public Property County() As String
        Get
            Return Me.m_County
        End Get
        Set(ByVal value As String)
            Me.m_County = value
        End Set
    End Property

End Class


''' <summary>
''' Holds two contact records side by side and a flag. Both contact references are Nothing until
''' they are assigned, so code that reads PrimaryContact or MatchedContact must allow for a missing
''' record.
''' </summary>
Public Class dtoContactMergeSet

    Private m_PrimaryContact As dtoContactMerge
    <DataMember()>
    Public Property PrimaryContact() As dtoContactMerge
        Get
            Return Me.m_PrimaryContact
        End Get
        Set(ByVal value As dtoContactMerge)
            Me.m_PrimaryContact = value
        End Set
    End Property

    Private m_MatchedContact As dtoContactMerge
    <DataMember()>
    Public Property MatchedContact() As dtoContactMerge
        Get
            Return Me.m_MatchedContact
        End Get
        Set(ByVal value As dtoContactMerge)
            Me.m_MatchedContact = value
        End Set
    End Property

    ''' <summary>
    ''' A new set starts with Merge False. It becomes True only when a caller sets it.
    ''' </summary>
    Private m_Merge As Boolean = False
    <DataMember()>
    Public Property Merge() As Boolean
        Get
            Return Me.m_Merge
        End Get
        Set(ByVal value As Boolean)
            Me.m_Merge = value
        End Set
    End Property

End Class

''' <summary>
''' Keeps one contact's identity, phone, email and address details in a flat shape. The address
''' fields repeat those of dtoAddress instead of nesting that class, so values have to be copied
''' field by field between the two.
''' </summary>
Public Class dtoContactMerge
    Private m_ContactID As Guid
    <DataMember()>
    Public Property ContactID() As Guid
        Get
            Return Me.m_ContactID
        End Get
        Set(ByVal value As Guid)
            Me.m_ContactID = value
        End Set
    End Property

    Private m_Title As String
    <DataMember()>
    Public Property Title() As String
        Get
            Return Me.m_Title
        End Get
        Set(ByVal value As String)
            Me.m_Title = value
        End Set
    End Property

    Private m_FirstName As String
    <DataMember()>
    Public Property FirstName() As String
        Get
            Return Me.m_FirstName
        End Get
        Set(ByVal value As String)
            Me.m_FirstName = value
        End Set
    End Property

    Private m_LastName As String
    <DataMember()>
    Public Property LastName() As String
        Get
            Return Me.m_LastName
        End Get
        Set(ByVal value As String)
            Me.m_LastName = value
        End Set
    End Property

    Private m_Email As String
    <DataMember()>
    Public Property Email() As String
        Get
            Return Me.m_Email
        End Get
        Set(ByVal value As String)
            Me.m_Email = value
        End Set
    End Property

    Private m_LandLine1 As String
    <DataMember()>
    Public Property LandLine1() As String
        Get
            Return Me.m_LandLine1
        End Get
        Set(ByVal value As String)
            Me.m_LandLine1 = value
        End Set
    End Property

    Private m_Mobile1 As String
    <DataMember()>
    Public Property Mobile1() As String
        Get
            Return Me.m_Mobile1
        End Get
        Set(ByVal value As String)
            Me.m_Mobile1 = value
        End Set
    End Property

    Private m_AddressLine1 As String
    <DataMember()>
    Public Property AddressLine1() As String
        Get
            Return Me.m_AddressLine1
        End Get
        Set(ByVal value As String)
            Me.m_AddressLine1 = value
        End Set
    End Property

    Private m_AddressLine2 As String
    <DataMember()>
    Public Property AddressLine2() As String
        Get
            Return Me.m_AddressLine2
        End Get
        Set(ByVal value As String)
            Me.m_AddressLine2 = value
        End Set
    End Property

    Private m_Town As String
    <DataMember()>
    Public Property Town() As String
        Get
            Return Me.m_Town
        End Get
        Set(ByVal value As String)
            Me.m_Town = value
        End Set
    End Property

    Private m_County As String
    <DataMember()>
    Public Property County() As String
        Get
            Return Me.m_County
        End Get
        Set(ByVal value As String)
            Me.m_County = value
        End Set
    End Property

    Private m_PostCode As String
    <DataMember()>
    Public Property PostCode() As String
        Get
            Return Me.m_PostCode
        End Get
        Set(ByVal value As String)
            Me.m_PostCode = value
        End Set
    End Property

    ''' <summary>
    ''' Declared as a plain Integer, so a contact whose category is never assigned reads back as 0,
    ''' not as an absent value.
    ''' </summary>
    Private m_ContactCategory As Integer
    <DataMember()>
    Public Property ContactCategory() As Integer
        Get
            Return Me.m_ContactCategory
        End Get
        Set(ByVal value As Integer)
            Me.m_ContactCategory = value
        End Set
    End Property

    ''' <summary>
    ''' Date is the Visual Basic alias for DateTime, so the field and the property have the same
    ''' type. When HasValue is False there is no date of birth, which is different from
    ''' DateTime.MinValue.
    ''' </summary>
    Private m_DOB As Nullable(Of DateTime)
    <DataMember()>
    Public Property DOB() As Nullable(Of Date)
        Get
            Return Me.m_DOB
        End Get
        Set(ByVal value As Nullable(Of Date))
            Me.m_DOB = value
        End Set
    End Property


End Class

''' <summary>
''' Unlike the plain classes above, this row type inherits from DataObjectRowBase. Its getters read
''' the private fields directly, but its setters leave every write to the base class.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoContactPublishProfile
    Inherits Manager.DataObject.DataObjectRowBase

    ''' <summary>
    ''' These fields have no initializers. A new row therefore starts with Guid.Empty identifiers,
    ''' Nothing for DocumentKey, 0 for PublishMethod and False for TextNotification, until a setter
    ''' or the serializer changes them.
    ''' </summary>
    Private m_ContactPublishProfileID As System.Guid

    Private m_ContactID As System.Guid

    Private m_DocumentKey As String

    ''' <summary>
    ''' PublishMethod is a Short here and an Integer in dtoContactPublishProfileMethod. Copying a
    ''' value above 32767 or below -32768 into this field needs a narrowing conversion, which throws
    ''' OverflowException when the value is out of range.
    ''' </summary>
    Private m_PublishMethod As Short

    Private m_TextNotification As Boolean


    <Runtime.Serialization.DataMember()>
    Public Property ContactPublishProfileID() As System.Guid
        Get
            Return Me.m_ContactPublishProfileID
        End Get
        Set(ByVal value As System.Guid)
            ' The setter never assigns the field itself. It hands SetDataValue the property's own
            ' name as a string, the current backing field and the new value. If a property is
            ' renamed, keep the string in step with the new name.
            Me.SetDataValue(Of Guid)("ContactPublishProfileID", Me.m_ContactPublishProfileID, value)
        End Set
    End Property
    <Runtime.Serialization.DataMember()>
    Public Property ContactID() As System.Guid
        Get
            Return Me.m_ContactID
        End Get
        Set(ByVal value As System.Guid)
            Me.SetDataValue(Of Guid)("ContactID", Me.m_ContactID, value)
        End Set
    End Property
    <Runtime.Serialization.DataMember()>
    Public Property DocumentKey() As String
        Get
            Return Me.m_DocumentKey
        End Get
        Set(ByVal value As String)
            Me.SetDataValue(Of String)("DocumentKey", Me.m_DocumentKey, value)
        End Set
    End Property
    <Runtime.Serialization.DataMember()>
    Public Property PublishMethod() As Short
        Get
            Return Me.m_PublishMethod
        End Get
        Set(ByVal value As Short)
            Me.SetDataValue(Of Short)("PublishMethod", Me.m_PublishMethod, value)
        End Set
    End Property
    <Runtime.Serialization.DataMember()>
    Public Property TextNotification() As Boolean
        Get
            Return Me.m_TextNotification
        End Get
        Set(ByVal value As Boolean)
            Me.SetDataValue(Of Boolean)("TextNotification", Me.m_TextNotification, value)
        End Set
    End Property


End Class

''' <summary>
''' Carries only the publish method and text-notification settings, with no contact or document
''' identifiers, and inherits the same base-class write path.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoContactPublishProfileMethod
Inherits Manager.DataObject.DataObjectRowBase

''' <summary>
''' Field initializers run at construction and assign directly. So a new instance starts at 2 and
''' False without any call to SetDataValue.
''' </summary>
Private m_PublishMethod As Integer = 2

Private m_TextNotification As Boolean = False


<Runtime.Serialization.DataMember()>
Public Property PublishMethod() As Integer
  Get
    Return Me.m_PublishMethod
  End Get
  Set(ByVal value As Integer)
    ' As in the profile row, every change goes through SetDataValue with the name "PublishMethod",
    ' and not through a direct assignment.
    Me.SetDataValue(Of Integer)("PublishMethod", Me.m_PublishMethod, value)
  End Set
End Property
<Runtime.Serialization.DataMember()>
Public Property TextNotification() As Boolean
  Get
    Return Me.m_TextNotification
  End Get
  Set(ByVal value As Boolean)
    Me.SetDataValue(Of Boolean)("TextNotification", Me.m_TextNotification, value)
  End Set
End Property


End Class
