Partial Public Class LKPupilView

#Region " Construction "

    ''' <summary>
    ''' Named controls such as txtSearchText stay Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

End Class
