' Extends a contact-based record into a user, adding theme, email signature, licence and archive
' data plus a list of right entries. The user's key is taken from the contact's ContactID at
' construction, and AddUserRight stamps each new right with that key, so the user and its rights
' share one identifier. The overridden record properties report the user's full name, the tblUser
' table, the user key and tblUserRight as the dependent table.
Imports Tortenix.Core
Imports System.Runtime.Serialization

''' <summary>
''' UserModel Class
''' </summary>
''' <remarks>
''' Tasks: 2038
''' </remarks>
Public Class UserModel
    Inherits ContactBaseModel

#Region "DataMembers"

    <DataMember>
    Public Property UserID As Guid

    <DataMember>
    Public Property Theme As String

    <DataMember>
    Public Property EmailSignature As String

    <DataMember>
    Public Property EmailSignature_Modified As Boolean

    <DataMember>
    Public Property EmailSignature_Read As Boolean

    <DataMember>
    Public Property EmailSignature_Reading As Boolean

    <DataMember>
    Public Property LicenceAllocated As Boolean

    <DataMember>
    Public Property ArchivedDate As Date?

    <DataMember>
    Public Property UserRightModels As List(Of UserRightModel)

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return UsersName
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblUser"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return UserID
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes any defaults
    ''' </summary>
    Public Sub New()

        ' Copies the contact's key, which relies on ContactModel already being set up, since the
        ' base constructor runs before this body.
        UserID = ContactModel.ContactID
        Theme = ""
        EmailSignature = ""
        EmailSignature_Modified = False
        EmailSignature_Read = False
        EmailSignature_Reading = False
        LicenceAllocated = False
        Archive = False
        ArchivedDate = Nothing
        UserRightModels = New List(Of UserRightModel)

    End Sub

#End Region

    ''' <summary>
    ''' Adds a new RightModel
    ''' </summary>
    ''' <returns>Returns the new RightModel</returns>
    Public Function AddUserRight() As UserRightModel

        Dim mRight = New UserRightModel
        ' The key is copied once, so rights added before a later change to UserID keep the old
        ' value.
        mRight.UserID = UserID

        UserRightModels.Add(mRight)
        Return mRight

    End Function

    ''' <summary>
    ''' Concatenate the users name
    ''' </summary>
    Public ReadOnly Property UsersName As String
        Get
            ' For FirstName Ann and LastName Lee this gives "Ann Lee"; the & operator treats a
            ' missing part as empty, so if both are missing the result is a single space.
            Return ContactModel.FirstName & " " & ContactModel.LastName
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeDependents() As String
        Get
            Return "tblUserRight"
        End Get
    End Property

End Class
