Partial Public Class LKMediaItemView : Inherits LKBaseView

    ''' <summary>
    ''' Rows bind the nested path AcquisitionType.AcquisitionType; a Nothing AcquisitionType renders
    ''' blank.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class
