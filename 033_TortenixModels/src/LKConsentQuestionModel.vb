''' <summary>
''' Holds one consent question row: its Guid key, the positive, negative and extra wording, a
''' contact category, byte-sized minor/adult and validity-month values, a sort order and an archive
''' flag, while ILKRowBaseModel.ID simply returns the ConsentQuestion Guid.
''' </summary>
Public Class LKConsentQuestionModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements Tortenix.Models.ILKRowBaseModel

    Public Property ConsentQuestion As Guid
    Public Property ConsentQuestionDsc As String
    Public Property ConsentQuestionPositive As String
    Public Property ConsentQuestionNegative As String
    Public Property ConsentQuestionAdditionalText As String
    Public Property ContactCategory As Integer
    Public Property MinorOrAdult As Byte
    Public Property ValidMonths As Byte
    Public Property OrderBy As Integer
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ConsentQuestion
        End Get
    End Property
End Class
