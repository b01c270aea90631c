Imports System.Windows.Media.Animation
Imports Infragistics.Windows.DataPresenter
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ucStudyTransferList
    Inherits UserControlBaseView
    ''' <summary>
    ''' The declared layout and its named elements exist only after InitializeComponent.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist f+ör den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
End Class
