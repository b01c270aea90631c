Imports Tortenix.Core.WPF
Imports Tortenix.Core.ViewModels
Imports Tortenix.ViewModels

Public Class ConsoleView
  Inherits WindowBase
  Implements IConsoleView
  '=====================================================================================
  Private ReadOnly Property ConsoleViewModel() As ConsoleViewModel
    Get
      Return DataContext
    End Get
  End Property
  '=====================================================================================
  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

    FrameworkElement.LanguageProperty.OverrideMetadata(GetType(FrameworkElement), New FrameworkPropertyMetadata(System.Windows.Markup.XmlLanguage.GetLanguage(System.Globalization.CultureInfo.CurrentCulture.IetfLanguageTag)))

    ' Closing via the view model still raises Closing, so the checks below still run.
    EnsembleViewModel.CloseAction = Sub()
                                      Close()
                                    End Sub

  End Sub
  '=====================================================================================
  Private Sub ConsoleView_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

    ' When closing is already approved, neither the session nor the database is touched.
    If Not ConsoleViewModel.OKToCloseSoftware Then

      If EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel IsNot Nothing Then
        EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.EndAllSessions()
      End If

      ' A failed database close keeps the window open, though the session has already ended.
      If Not EnsembleViewModel.DatabaseManagerViewModel.CloseDatabase Then
        e.Cancel = True
      End If
    End If

  End Sub
  '=====================================================================================
  ''' <summary>
  ''' The panels that show only on a wide screen (800 and over) read the view model's
  ''' ActualWidth, so each resize hands the window's width to it.
  ''' </summary>
  Private Sub ConsoleView_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
    If ConsoleViewModel IsNot Nothing Then ConsoleViewModel.ActualWidth = e.NewSize.Width
  End Sub
End Class
