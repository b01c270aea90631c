Partial Public Class ucSchedule
    
    '''<summary>
    '''txtSearchText control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents txtSearchText As Global.System.Windows.Controls.TextBox
    
End Class
