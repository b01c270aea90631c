Partial Public Class ucDiaryItem
    
    '''<summary>
    '''Legend name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Legend As Global.Infragistics.Controls.Charts.ItemLegend
    
    '''<summary>
    '''pieChart name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents pieChart As Global.Infragistics.Controls.Charts.XamPieChart
    
    '''<summary>
    '''Legend1 name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Legend1 As Global.Infragistics.Controls.Charts.ItemLegend
    
    '''<summary>
    '''pieChart1 name field.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents pieChart1 As Global.Infragistics.Controls.Charts.XamPieChart
End Class
