Option Strict On
Option Explicit On
'''<summary>
'''Interaction logic for ucExamRecord.xaml
'''</summary>
Public Partial Class ucExamRecord
    Inherits UserControlBaseView
    
    Public Sub New()
        ' The base view constructor runs first, before this control's XAML is loaded.
        MyBase.New
        
        '''Initializes this control
        Me.InitializeComponent
        
    End Sub
End Class
