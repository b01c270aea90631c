Partial Public Class ucSchoolSchedule
    
    '''<summary>
    '''Diary1CKB name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Diary1CKB As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''Diary2CKB name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Diary2CKB As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''Diary3CKB name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Diary3CKB As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''Diary4CKB name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Diary4CKB As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''TeacherSchedulePanel name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TeacherSchedulePanel As Global.Tortenix.Xperios.WPF.PivotPanel
End Class
