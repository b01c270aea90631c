''' <summary>
''' Lookup row for an activity with its group key, optional keys and the display strings of its
''' group and teacher activity type.
''' </summary>
Public Interface ILKActivityViewModel
    Inherits ILKBaseViewModel
    Property LKActivityModel() As Models.LKActivityModel
    ReadOnly Property ActivityDsc As String
    ReadOnly Property ActivityGroup As Guid
    ''' <summary>
    ''' ActivityGroup always holds a key, while ResourceGroup and ReportDiscipline are nullable and
    ''' may be Nothing.
    ''' </summary>
    ReadOnly Property ResourceGroup As Guid?
    ReadOnly Property RequiresSubjects As Boolean
    ReadOnly Property ReportDiscipline As Guid?
    ReadOnly Property ActivityGroupDsc As String
    ReadOnly Property TeacherActivityTypeDsc As String
    ReadOnly Property TeacherActivityCategory As Integer
End Interface
