''' <summary>
''' Two plain data models built on Core.ListBaseModel carry results between caller and callee. The
''' first holds one integer Result, which starts at zero. The second holds one pupil row. Neither
''' model has logic: each property reads or writes its backing field unchanged, and DataMember
''' exposes each one to the .NET data contract serializer.
''' </summary>
Public Class Application_CheckForDuplicateApplicationModel
    Inherits Core.ListBaseModel
    Private _Result As Integer = 0

    <Runtime.Serialization.DataMember()> _
    Public Property Result() As Integer
        Get
            Return _Result
        End Get
        Set(value As Integer)
            _Result = value
        End Set
    End Property

End Class

''' <summary>
''' Holds one pupil row. A new instance has PupilID Nothing, empty names and Archive False, so a
''' caller can test PupilID for Nothing to find a row that was never filled.
''' </summary>
Public Class Application_SelectPupilsByDebtorModel
    Inherits Core.ListBaseModel
    Private _PupilID As Guid? = Nothing
    Private _FirstName As String = ""
    Private _LastName As String = ""
    Private _Archive As Boolean = False

    <Runtime.Serialization.DataMember()> _
    Public Property PupilID() As Guid?
        Get
            Return _PupilID
        End Get
        Set(value As Guid?)
            _PupilID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            _FirstName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property LastName() As String
        Get
            Return _LastName
        End Get
        Set(value As String)
            _LastName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _Archive
        End Get
        Set(value As Boolean)
            _Archive = value
        End Set
    End Property

End Class
