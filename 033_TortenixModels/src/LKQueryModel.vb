Imports Tortenix.Core

''' <summary>
''' Lookup row of Query as the data proxy's local table holds it; the field names match
''' syncQueryModel.
''' </summary>
Public Class LKQueryModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property QueryID As Guid

    Public Property QueryDsc As String

    Public Property QueryFullDsc As String

    Public Property Share As Boolean

    Public Property QueryType As Integer

    Public Property Tags As String

    Public Property Author As String

    Public Property QuerySQL As String

    Public Property QuerySection As Integer

    Public Property QuerySubSection As String

    Public Property Locked As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return QueryID
        End Get
    End Property

End Class
