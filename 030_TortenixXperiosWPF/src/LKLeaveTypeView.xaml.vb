Partial Public Class LKLeaveTypeView : Inherits LKBaseView

    ''' <summary>
    ''' Builds the XAML tree, including ExtendedSearchArea; named elements stay Nothing until this
    ''' runs.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

End Class
