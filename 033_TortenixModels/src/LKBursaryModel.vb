' Holds one bursary's description and archive flag, exposed as a generic lookup row through
' ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKBursaryModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Model Structure "

    Public Property Bursary As Guid
    Public Property BursaryDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region

#Region " Methods "

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' ID is read-only and mirrors Bursary.
            Return Me.Bursary
        End Get
    End Property

#End Region

End Class
