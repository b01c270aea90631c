Imports Tortenix.Core

''' <summary>
''' Lookup row of Ward as the data proxy's local table holds it; the field names match
''' syncWardModel.
''' </summary>
Public Class LKWardModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property Ward As Guid

    Public Property WardDsc As String

    Public Property LocalAuthority As Guid?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Ward
        End Get
    End Property

End Class
