''' <summary>
''' TeacherID is non-nullable here, unlike IPupilActivityModel.TeacherID.
''' </summary>
Public Interface ITeacherSummary
#Region "Properties"
    Property TeacherID As Guid
    Property FirstName As String
    Property LastName As String
    Property WorkEmail As String
    ''' <summary>
    ''' The record the teacher is summarised for (a diary entry's DiaryID in a plan year's diary summary).
    ''' </summary>
    Property EntityID As Guid
#End Region

End Interface
