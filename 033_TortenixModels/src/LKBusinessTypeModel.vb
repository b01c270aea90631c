' Holds one business type's description and archive flag, exposed as a generic lookup row through
' ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKBusinessTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Model Structure "

    Public Property BusinessType As Guid
    Public Property BusinessTypeDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region

#Region " Methods "

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' ID is read-only and mirrors BusinessType.
            Return Me.BusinessType
        End Get
    End Property

#End Region

End Class
