Imports Tortenix.Core

''' <summary>
''' Lookup row of TaskResult as the data proxy's local table holds it; the field names match
''' syncTaskResultModel.
''' </summary>
Public Class LKTaskResultModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property TaskResult As Guid

    Public Property Colour As String

    Public Property TaskResultDsc As String

    Public Property PayTeacher As Boolean

    Public Property ChargeCustomer As Boolean

    Public Property MakeupRequired As Boolean

    Public Property ColourHex As String

    Public Property AvailableOnline As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TaskResult
        End Get
    End Property

End Class
