Option Strict On
Option Explicit On
'''<summary>
'''Interaction logic for ucPupilContactSummary.xaml
'''</summary>
Public Partial Class ucPupilContactSummary
    Inherits UserControlBaseView
    
    ''' <summary>
    ''' The base view is constructed first; InitializeComponent then loads this control's XAML
    ''' layout.
    ''' </summary>
    Public Sub New()
        MyBase.New
        
        '''Initializes this control
        Me.InitializeComponent
        
    End Sub
End Class
