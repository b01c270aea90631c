Partial Public Class EventView
    
    '''<summary>
    '''Tab0_Col0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Tab0_Col0 As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''PrimaryTeacherID_CheckBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents PrimaryTeacherID_CheckBox As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''Tab0_Col1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Tab0_Col1 As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''CreatedBy_CheckBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents CreatedBy_CheckBox As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''ApprovedBy_CheckBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents ApprovedBy_CheckBox As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''AdditionalInformationForm_CheckBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents AdditionalInformationForm_CheckBox As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''ActivitySection_CheckBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents ActivitySection_CheckBox As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''ActivityLevel_CheckBox control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents ActivityLevel_CheckBox As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''Tab1_Col0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Tab1_Col0 As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''Tab2_Col0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Tab2_Col0 As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''Tab3_Col0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Tab3_Col0 As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''Tab4_Col0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Tab4_Col0 As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''Tab5_Col0 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Tab5_Col0 As Global.System.Windows.Controls.Grid
End Class
