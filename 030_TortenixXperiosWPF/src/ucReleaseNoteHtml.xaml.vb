Option Strict On
Option Explicit On
'''<summary>
'''Interaction logic for ucReleaseNoteHtml.xaml
'''</summary>
Public Partial Class ucReleaseNoteHtml
    Inherits UserControlBaseView
    
    ''' <summary>
    ''' The base constructor runs first, then InitializeComponent loads the XAML layout.
    ''' </summary>
    Public Sub New()
        MyBase.New
        
        '''Initializes this control
        Me.InitializeComponent
        
    End Sub
End Class
