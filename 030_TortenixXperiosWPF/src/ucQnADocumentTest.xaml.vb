Option Strict On
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls
Imports Tortenix.Xperios.ViewModels

'''<summary>
'''Interaction logic for ucQnADocumentTest.xaml
'''</summary>
Public Partial Class ucQnADocumentTest
    Inherits UserControlBaseView


    ''' <summary>
    ''' InitializeComponent creates QnAAnswers; do not touch it before this call.
    ''' </summary>
    Public Sub New()
        MyBase.New

        '''Initializes this control
        Me.InitializeComponent

    End Sub

End Class
