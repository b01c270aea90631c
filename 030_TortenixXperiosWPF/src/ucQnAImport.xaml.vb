Option Strict On
Option Explicit On

'''<summary>
'''Interaction logic for ucQnAImport.xaml
'''</summary>
Public Partial Class ucQnAImport
    Inherits UserControlBaseView
    
    ''' <summary>
    ''' InitializeComponent creates CentrePanel; it is Nothing before this call.
    ''' </summary>
    Public Sub New()
        MyBase.New
        
        '''Initializes this control
        Me.InitializeComponent
        
    End Sub
End Class
