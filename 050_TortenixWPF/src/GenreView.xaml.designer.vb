Partial Public Class GenreView
    
    '''<summary>
    '''Tab0_Col0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Tab0_Col0 As Global.System.Windows.Controls.Grid
End Class
