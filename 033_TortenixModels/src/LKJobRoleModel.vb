' Holds one job role row, a Guid key and its description; ILKRowBaseModel's ID returns the JobRole
' Guid and Archive is a stored flag.
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class LKJobRoleModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    'Used in   LK Row Model
    ' to Return default Values
    Public Sub New()

    End Sub

#Region "Data Methods"

    Public Property JobRole As Guid
    Public Property JobRoleDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#End Region


    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return JobRole
        End Get
    End Property


End Class
