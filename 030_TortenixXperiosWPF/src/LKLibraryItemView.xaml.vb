Partial Public Class LKLibraryItemView : Inherits LKBaseView

    ''' <summary>
    ''' Rows bind DisplayContent, SupplementalText and Name; a missing property just renders blank.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class
