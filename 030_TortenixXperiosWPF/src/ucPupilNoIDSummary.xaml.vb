Option Strict On
Option Explicit On
'''<summary>
'''Interaction logic for ucPupilNoIDSummary.xaml
'''</summary>
Public Partial Class ucPupilNoIDSummary
    Inherits UserControlBaseView
    
    ''' <summary>
    ''' The base constructor runs first, then InitializeComponent builds the XAML layout.
    ''' </summary>
    Public Sub New()
        MyBase.New
        
        '''Initializes this control
        Me.InitializeComponent
        
    End Sub
End Class
