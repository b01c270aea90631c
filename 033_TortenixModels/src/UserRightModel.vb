Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' UserRightModel Class
''' </summary>
''' <remarks>
''' Tasks: 2040
''' </remarks>
Public Class UserRightModel
    Inherits ListBaseModel

#Region "DataMembers"

    <DataMember>
    Public Property UserRight As Guid

    <DataMember>
    Public Property UserID As Guid

    <DataMember>
    Public Property UserGroup As Guid

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes any defaults
    ''' </summary>
    Public Sub New()

        ' Each right gets a fresh key when it is created.
        UserRight = Guid.NewGuid
        ' Stays empty until AddUserRight or a caller sets the owning user.
        UserID = Guid.Empty
        UserGroup = Guid.Empty

    End Sub

#End Region

End Class
