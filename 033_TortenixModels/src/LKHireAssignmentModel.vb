' Holds one display row for a hire assignment (its key, the provided, due and returned dates, and
' pupil and contact names) and exposes the key and an archive flag through ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKHireAssignmentModel : Inherits BaseModel : Implements ILKRowBaseModel
    Public Property HireAssignment As Guid
    Public Property DateProvided As Date?
    Public Property DateReturnDue As Date?
    Public Property DateReturned As Date?
    Public Property HireType As String
    Public Property PupilFirstName As String
    Public Property PupilLastName As String
    Public Property FirstName As String
    Public Property ContactName As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


    ''' <summary>
    ''' Returns HireAssignment, so ID and that property always hold the same value.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return HireAssignment
        End Get
    End Property
End Class
