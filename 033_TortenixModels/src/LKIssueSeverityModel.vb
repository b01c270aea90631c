' Holds one issue severity row; ILKRowBaseModel's ID returns the IssueSeverity Guid and Archive is
' a stored flag.
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class LKIssueSeverityModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    'Used in   LK Row Model
    ' to Return default Values
    Public Sub New()

    End Sub

#Region "Data Methods"

    Public Property IssueSeverity As Guid
    Public Property IssueSeverityDsc As String
    Public Property IssueSeverityFullDsc As String
    ''' <summary>
    ''' As a Byte, importance ranges from 0 to 255.
    ''' </summary>
    Public Property IssueSeverityImportance As Byte
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#End Region


    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueSeverity
        End Get
    End Property

End Class
