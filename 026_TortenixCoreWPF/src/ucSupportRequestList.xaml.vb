' A list view derived from UserControlBaseView; its constructor only builds the XAML-defined
' layout.
Imports Infragistics.Windows.DataPresenter.Events
Imports Infragistics.Windows.DataPresenter

Public Class ucSupportRequestList
    Inherits UserControlBaseView


#Region " Constructor / Initialisation"


    Public Sub New()

        InitializeComponent()


    End Sub

#End Region

End Class
