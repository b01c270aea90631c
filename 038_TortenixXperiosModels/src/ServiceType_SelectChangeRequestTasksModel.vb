' Holds one change-request row as a serializable record: a numeric category, a service type, the
' row's own identifier, an activity description, the request date and details, and a first and
' last name. The constructor sets starting values, and each property then reads and writes its
' private field with no checks or side effects.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class ServiceType_SelectChangeRequestTasksModel
      Inherits ListBaseModel

        ''' <summary>
        ''' Every string here starts as an empty string rather than Nothing. The Guids start at
        ''' Guid.Empty, and ChangeRequestDate starts with no value.
        ''' </summary>
        Public Sub New()
           ServiceTypeCategory = 0
ServiceType = Guid.Empty
ID = Guid.Empty
ActivityDsc = ""
ChangeRequestDate = Nothing
ChangeRequestInfo = ""
FirstName = ""
LastName = ""

        End Sub
        ''' <summary>
        ''' ServiceTypeCategory is a plain Integer, separate from the ServiceType identifier. The
        ''' class does not check that the two agree.
        ''' </summary>
        <DataMember()> _
        Public Property ServiceTypeCategory As Integer
            Get
                Return _ServiceTypeCategory
            End Get
            Set(value As Integer)
                   _ServiceTypeCategory = value
            End Set
        End Property
        Private _ServiceTypeCategory As Integer
          <DataMember()>
        Public Property ServiceType As Guid
            Get
                Return _ServiceType
            End Get
            Set(value As Guid)
                   _ServiceType = value
            End Set
        End Property
        Private _ServiceType As Guid
          ''' <summary>
          ''' ID is a non-nullable Guid, so assigning Nothing stores Guid.Empty. A fresh instance
          ''' cannot be told apart from one explicitly given Guid.Empty.
          ''' </summary>
          <DataMember()>
        Public Property ID As Guid
            Get
                Return _ID
            End Get
            Set(value As Guid)
                   _ID = value
            End Set
        End Property
        Private _ID As Guid
          <DataMember()>
        Public Property ActivityDsc As String
            Get
                Return _ActivityDsc
            End Get
            Set(value As String)
                   _ActivityDsc = value
            End Set
        End Property
        Private _ActivityDsc As String
          ''' <summary>
          ''' ChangeRequestDate is Date?, so it can carry "no date". Code reading it must check
          ''' HasValue before using Value.
          ''' </summary>
          <DataMember()>
        Public Property ChangeRequestDate As Date?
            Get
                Return _ChangeRequestDate
            End Get
            Set(value As Date?)
                   _ChangeRequestDate = value
            End Set
        End Property
        Private _ChangeRequestDate As Date?
          <DataMember()>
        Public Property ChangeRequestInfo As String
            Get
                Return _ChangeRequestInfo
            End Get
            Set(value As String)
                   _ChangeRequestInfo = value
            End Set
        End Property
        Private _ChangeRequestInfo As String
          <DataMember()>
        Public Property FirstName As String
            Get
                Return _FirstName
            End Get
            Set(value As String)
                   _FirstName = value
            End Set
        End Property
        Private _FirstName As String
          <DataMember()>
        Public Property LastName As String
            Get
                Return _LastName
            End Get
            Set(value As String)
                   _LastName = value
            End Set
        End Property
        Private _LastName As String
          
End Class
