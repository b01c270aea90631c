' Turns clicks in the designer into selection changes on the impressions view model. Mouse-down
' handlers on the designer and on the adorner set a shared flag. Mouse-up acts only if the last of
' them left it True, then selects or clears based on the clicked element's data context.
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports Tortenix.Xperios.Client.TortenixImpressions
Imports Tortenix.Xperios.ViewModels

Public Class TortenixImpressionsView
    ''' <summary>
    ''' Holds the value from whichever mouse-down handler ran last, so presses on the adorner never
    ''' change the selection.
    ''' </summary>
    Private SelectClickedItem As Boolean

#Region " Dragging for selecting items "
    Private Sub dgDesigner_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs)
        SelectClickedItem = True
    End Sub
    Private Sub TortenixAdorner_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs)
        SelectClickedItem = False
    End Sub
    Private Sub dgDesigner_PreviewMouseUp(sender As Object, e As MouseButtonEventArgs)
        ' Only an exact TortenixImpressionsViewModel matches; subclasses are ignored.
        If Me.DataContext.GetType = GetType(TortenixImpressionsViewModel) AndAlso SelectClickedItem Then
            Dim vo As TortenixImpressionsViewModel = CType(Me.DataContext, TortenixImpressionsViewModel)
            If e.OriginalSource.dataContext IsNot Nothing AndAlso GetType(IElementViewModel).IsAssignableFrom(e.OriginalSource.dataContext.GetType) Then
                vo.ImpressionViewModel.ItemSelected(e.OriginalSource.dataContext)
            Else
                ' Any other clicked context, including none, clears the current selection.
                vo.ImpressionViewModel.ItemCleared()
            End If
        End If
    End Sub
#End Region

End Class
