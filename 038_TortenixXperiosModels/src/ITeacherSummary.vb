''' <summary>
''' TeacherID is non-nullable here, unlike IPupilActivityModel.TeacherID.
''' </summary>
Public Interface ITeacherSummary
#Region "Properties"
    Property TeacherID As Guid
    Property FirstName As String
    Property LastName As String
    Property WorkEmail As String
#End Region

End Interface
