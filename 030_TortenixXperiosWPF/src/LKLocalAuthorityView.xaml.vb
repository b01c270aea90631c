Partial Public Class LKLocalAuthorityView : Inherits LKBaseView

    ''' <summary>
    ''' Rows bind IntValue and Name; lkListBox stays Nothing before InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class
