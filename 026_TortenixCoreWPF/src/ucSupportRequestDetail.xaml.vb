''' <summary>
''' A view derived from UserControlBaseView whose constructor only builds its XAML-defined layout.
''' </summary>
Public Class ucSupportRequestDetail
    Inherits UserControlBaseView


#Region " Constructor / Initialisation"


    Public Sub New()

        InitializeComponent()


    End Sub

#End Region

End Class
