' Models an academic-year lookup row with its description, number and session defaults, and
' exposes it through the lookup-row interface for archiving and identity.
Imports Tortenix.Core

Public Class LKAcademicYearModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property AcademicYear As Guid

    Public Property AcademicYearDsc As String

    Public Property AcademicYearNo As Integer

    Public Property DefaultFirstSession As Date

    Public Property DefaultSessions As Byte

    Public Property DefaultMaxSessions As Integer

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' The interface ID is the AcademicYear GUID itself, so the two always match.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return AcademicYear
        End Get
    End Property

End Class
