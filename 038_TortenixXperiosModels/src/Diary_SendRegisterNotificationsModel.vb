' Carries one record as read/write properties: a contact Guid and names, an email address, a diary
' Guid and session number, an optional start time, a subject, a business name and phone number,
' and sender and reply addresses. Every property stores and returns its backing field unchanged,
' and every string field starts as an empty string, so reads return Nothing only if a caller
' assigns it. StartDateTime is the only nullable field.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SendRegisterNotificationsModel
    Inherits ListBaseModel

#Region "Private Variables"
    ''' <summary>
    ''' ContactID gets a new Guid per instance, whereas DiaryID starts at Guid.Empty until assigned.
    ''' </summary>
    Private _ContactID As Guid = Guid.NewGuid()
    Private _FirstName As String = ""
    Private _LastName As String = ""
    Private _Email As String = ""
    Private _DiaryID As Guid = Guid.Empty
    ''' <summary>
    ''' SessionNo defaults to 0 and accepts any Integer, negatives included, without checks.
    ''' </summary>
    Private _SessionNo As Integer = 0
    ''' <summary>
    ''' Nothing leaves HasValue False, distinct from any real date; reading StartDateTime.Value
    ''' without testing HasValue throws InvalidOperationException.
    ''' </summary>
    Private _StartDateTime? As DateTime = Nothing
    Private _Subject As String = ""
    Private _BusinessName As String = ""
    Private _BusinessTelNo As String = ""
    Private _FromEmail As String = ""
    Private _ReplyEmail As String = ""
#End Region

#Region "Properties"
    <DataMember()>
    Public Property ContactID As Guid
        Get
            Return _ContactID
        End Get
        Set(value As Guid)
            _ContactID = value
        End Set
    End Property

    <DataMember()>
    Public Property FirstName As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            _FirstName = value
        End Set
    End Property

    <DataMember()>
    Public Property LastName As String
        Get
            Return _LastName
        End Get
        Set(value As String)
            _LastName = value
        End Set
    End Property

    <DataMember()>
    Public Property Email As String
        Get
            Return _Email
        End Get
        Set(value As String)
            _Email = value
        End Set
    End Property

    <DataMember()>
    Public Property DiaryID As Guid
        Get
            Return _DiaryID
        End Get
        Set(value As Guid)
            _DiaryID = value
        End Set
    End Property

    <DataMember()>
    Public Property SessionNo As Integer
        Get
            Return _SessionNo
        End Get
        Set(value As Integer)
            _SessionNo = value
        End Set
    End Property

    <DataMember()>
    Public Property StartDateTime As DateTime?
        Get
            Return _StartDateTime
        End Get
        Set(value As DateTime?)
            _StartDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' The square brackets only escape the identifier; the property and its DataMember name are
    ''' still Subject.
    ''' </summary>
    <DataMember()>
    Public Property [Subject] As String
        Get
            Return _Subject
        End Get
        Set(value As String)
            _Subject = value
        End Set
    End Property

    <DataMember()>
    Public Property BusinessName As String
        Get
            Return _BusinessName
        End Get
        Set(value As String)
            _BusinessName = value
        End Set
    End Property

    <DataMember()>
    Public Property BusinessTelNo As String
        Get
            Return _BusinessTelNo
        End Get
        Set(value As String)
            _BusinessTelNo = value
        End Set
    End Property

    <DataMember()>
    Public Property FromEmail As String
        Get
            Return _FromEmail
        End Get
        Set(value As String)
            _FromEmail = value
        End Set
    End Property

    <DataMember()>
    Public Property ReplyEmail As String
        Get
            Return _ReplyEmail
        End Get
        Set(value As String)
            _ReplyEmail = value
        End Set
    End Property

#End Region
End Class
