Partial Public Class ucSchedulePupil
    
    '''<summary>
    '''Group1CKB name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Group1CKB As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''Group2CKB name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Group2CKB As Global.System.Windows.Controls.CheckBox
    
End Class
