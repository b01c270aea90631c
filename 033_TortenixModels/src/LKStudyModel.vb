Imports Tortenix.Core

''' <summary>
''' Lookup row of Study as the data proxy's local table holds it; the field names match
''' syncStudyModel.
''' </summary>
Public Class LKStudyModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property Study As Guid

    Public Property StudyDsc As String

    Public Property StudyCode As String

    Public Property ServiceType As Guid

    Public Property StartDate As Date

    Public Property EndDate As Date

    Public Property AcademicYear As Guid

    Public Property Instructions As String

    Public Property StudyStatus As String

    Public Property VATCode As Guid

    Public Property PaymentDueBy As Date

    Public Property OfferInstallments As Boolean

    Public Property Tags As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Study
        End Get
    End Property

End Class
