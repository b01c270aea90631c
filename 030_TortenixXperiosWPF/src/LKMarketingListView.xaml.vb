Partial Public Class LKMarketingListView : Inherits LKBaseView

    ''' <summary>
    ''' Rows show only Barcode; named controls stay Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class
