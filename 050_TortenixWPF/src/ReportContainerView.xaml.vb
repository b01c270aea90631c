' Hosts a report view in its ReportRegionControl and receives its view model through the display
' panel interface, setting DataContext on its own UI thread.
Imports Tortenix.Core.ViewModels
Imports System.Windows.Controls
Imports System.Windows.Threading

Public Class ReportContainerView
  Inherits UserControl
  Implements IDisplayPanelChild

#Region "Constructors"

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

#End Region

#Region "Interface Methods & Properties"

  Public Sub SetDataContext(ViewModel As Object) Implements IDisplayPanelChild.SetDataContext

    ' Off the owning thread, the call re-enters itself through Dispatcher.Invoke, which blocks
    ' until DataContext is set on the UI thread.
    If Not Me.Dispatcher Is Nothing AndAlso
       Me.Dispatcher.CheckAccess = False Then
      Me.Dispatcher.Invoke(Sub() SetDataContext(ViewModel))
    Else
      Me.DataContext = ViewModel
    End If

  End Sub

  Public Sub SetContent(RecordCardView As UserControl)

    Me.ReportRegionControl.Content = RecordCardView

  End Sub

  Public ReadOnly Property Help_ToolTip As String
    Get
      Return "Show Help for this Window"
    End Get
  End Property

#End Region

End Class
