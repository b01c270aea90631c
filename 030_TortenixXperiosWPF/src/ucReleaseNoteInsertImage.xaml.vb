Option Strict On
Option Explicit On
'''<summary>
'''Interaction logic for ucReleaseNoteInsertImage.xaml
'''</summary>
Public Partial Class ucReleaseNoteInsertImage
    Inherits UserControlBaseView
    
    ''' <summary>
    ''' The base view is built first; InitializeComponent then loads this control's XAML.
    ''' </summary>
    Public Sub New()
        MyBase.New
        
        '''Initializes this control
        Me.InitializeComponent
        
    End Sub
End Class
