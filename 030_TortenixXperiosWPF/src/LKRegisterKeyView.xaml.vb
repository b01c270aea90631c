Partial Public Class LKRegisterKeyView

#Region " Construction "

    ''' <summary>
    ''' Named controls such as lkListBox are Nothing before InitializeComponent runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

End Class
