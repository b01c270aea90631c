''' <summary>
''' Holds the ITeacherSummary data, with each interface member mapped to an auto-property of the
''' same name. IDs are Guids, and the names and email are strings.
''' </summary>
Public Class TeacherSummaryModel
    Implements ITeacherSummary

    Public Property TeacherID As Guid Implements ITeacherSummary.TeacherID
    Public Property FirstName As String Implements ITeacherSummary.FirstName
    Public Property LastName As String Implements ITeacherSummary.LastName
    Public Property WorkEmail As String Implements ITeacherSummary.WorkEmail
    Public Property EntityID As Guid Implements ITeacherSummary.EntityID

End Class
