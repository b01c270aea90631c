Option Strict On
Option Explicit On
'''<summary>
'''Interaction logic for ucPupilSummary.xaml
'''</summary>
Public Partial Class ucPupilSummary
    Inherits UserControlBaseView
    
    ''' <summary>
    ''' The base view runs first; InitializeComponent then loads this control's layout.
    ''' </summary>
    Public Sub New()
        MyBase.New
        
        '''Initializes this control
        Me.InitializeComponent
        
    End Sub
End Class
