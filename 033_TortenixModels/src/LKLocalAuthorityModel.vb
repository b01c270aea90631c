' Lookup row for local authorities with a Guid key, a description, a string number and an archive
' flag, exposed through ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKLocalAuthorityModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    Public Property LocalAuthority As Guid
    Public Property LocalAuthorityDsc As String
    Public Property LocalAuthorityNo As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

#Region "ByPass Properties"
    ''' <summary>
    ''' ID mirrors the LocalAuthority Guid, not LocalAuthorityNo.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return LocalAuthority
        End Get
    End Property
#End Region

End Class
