Namespace Global.Tortenix.Models.ConstantsEnumsStructures

    ''' <summary>
    ''' The teacher's constants that TeacherViewModel.2.vb imports: TeacherPropertyEnum names the
    ''' teacher properties whose names (ToString) key visibility, label, tooltip, the LK fallback,
    ''' change notification and undo.
    ''' </summary>
    Public Module TeacherConstantsEnumsStructures

        Public Enum TeacherPropertyEnum
            Area
            BackPayCode
            BioText
            DBSCheck
            ExpensesCode
            Faculty
            LineManager
            SickPayCode
            TeacherContract
            VisionAdministrator
            VisionModerator
        End Enum

    End Module

End Namespace
