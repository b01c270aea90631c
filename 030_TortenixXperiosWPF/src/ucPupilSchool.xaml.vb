Option Strict On
Option Explicit On
'''<summary>
'''Interaction logic for ucPupilSchool.xaml
'''</summary>
Public Partial Class ucPupilSchool
    Inherits UserControlBaseView
    
    ''' <summary>
    ''' InitializeComponent must run here so the XAML layout exists before use.
    ''' </summary>
    Public Sub New()
        MyBase.New
        
        '''Initializes this control
        Me.InitializeComponent
        
    End Sub
End Class
