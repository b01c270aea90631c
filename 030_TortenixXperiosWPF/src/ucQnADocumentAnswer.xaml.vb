Option Strict On
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls
Imports Tortenix.Xperios.ViewModels

'''<summary>
'''Interaction logic for ucQnADocumentAnswer.xaml
'''</summary>
Public Partial Class ucQnADocumentAnswer
    Inherits UserControlBaseView
    
    ''' <summary>
    ''' InitializeComponent creates the QnAAnswers list box; it is Nothing until this runs.
    ''' </summary>
    Public Sub New()
        MyBase.New
        
        '''Initializes this control
        Me.InitializeComponent
        
    End Sub
End Class
