Partial Public Class LKLedgerCodeView : Inherits LKBaseView

    ''' <summary>
    ''' txtSearchText, lkListBox and AdditionalFilterArea stay Nothing until InitializeComponent has
    ''' run.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class
