''' <summary>
''' A view derived from UserControlBaseView whose constructor only builds its XAML layout.
''' </summary>
Public Class ucZendevioAccess
    Inherits UserControlBaseView


#Region " Constructor / Initialisation"


    Public Sub New()

        InitializeComponent()


    End Sub

#End Region

End Class
