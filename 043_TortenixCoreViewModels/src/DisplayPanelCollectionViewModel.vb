' Keeps an ordered list of display panels, each pairing a view with its view model, plus a
' selected index that CurrentDisplayPanel turns into the panel to show. The AddPanel overloads
' append a panel and give its view model to the view as data context. They differ in whether a
' session starts and whether the new panel is selected. RemovePanel and Reset end sessions, change
' the list and then fix the selection so that bindings refresh even when the index stays the same.
Imports System.Collections.Generic

''' <summary>
''' Data context model for simple window display
''' </summary>
''' <remarks></remarks>
Public Class DisplayPanelCollectionViewModel
    Inherits BaseViewModel


    Public Property DisplayPanels As New List(Of DisplayPanelViewModel)
    ''' <summary>
    ''' Starts at 0 even when the list is empty; CurrentDisplayPanel gives Nothing for any index
    ''' outside the list, such as -1 after Clear.
    ''' </summary>
    Private m_SelectedPanel As Integer

    Public ReadOnly Property CurrentDisplayPanel As Object
        Get
            If Me.SelectedPanel < 0 Or Me.SelectedPanel >= Me.DisplayPanels.Count Then Return Nothing
            Return Me.DisplayPanels(Me.SelectedPanel)
        End Get


    End Property


    Public Property SelectedPanel As Integer
        Get
            Return m_SelectedPanel
        End Get
        Set(value As Integer)
            ' Both notices follow only a change that ChangePropertyValue reports, so callers must
            ' raise CurrentDisplayPanel themselves when the panel changes but the index does not.
            If ChangePropertyValue(Me.m_SelectedPanel, value) Then
                Me.RaisePropertyChanged("SelectedPanel")
                Me.RaisePropertyChanged("CurrentDisplayPanel")
            End If
        End Set
    End Property


    Public ReadOnly Property PanelCnt As Integer
        Get
            Return DisplayPanels.Count
        End Get

    End Property

    Public Sub Clear()
        Me.SelectedPanel = -1
        Me.DisplayPanels.Clear()
    End Sub

    Public Sub Reset(ViewModel As Object)
        'EndsAllPanelSession
        'Removes all Secondary
        'removes all but first displayitem and ends session
        'creates new session
        For Each d In Me.Panels()
            ' Sessions end on every panel, even when the list is empty afterwards.
            d.EndSession()
        Next


        ' The guard is needed because PrimaryPanel reads index 0 and throws on an empty list.
        If DisplayPanels.Count < 1 Then Return

        Dim p As DisplayPanelViewModel = Me.PrimaryPanel()
        Me.DisplayPanels.Clear()
        ' The rebuilt primary panel keeps the old view and menu key but takes the given view model
        ' and a fresh session.
        Me.AddPanel(p.View, ViewModel, p.MenuItemKey, True)
        ' When the index is already 0 the setter raises nothing, so the new panel is announced
        ' directly.
        If Me.SelectedPanel = 0 Then Me.RaisePropertyChanged("CurrentDisplayPanel") Else Me.SelectedPanel = 0

    End Sub


    ''' <summary>
    ''' Adds a New Panel starting the user session
    ''' </summary>
    ''' <param name="View"></param>
    ''' <param name="ViewModel"></param>
    ''' <param name="MenuItemKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddPanel(View As Object, ViewModel As Object, MenuItemKey As String, StartNewSession As Boolean) As DisplayPanelViewModel

        Dim s As New DisplayPanelViewModel With {.View = View, .ViewModel = ViewModel, .MenuItemKey = MenuItemKey}
        DisplayPanels.Add(s)
        If StartNewSession Then s.StartSession(MenuItemKey)

        Dim secchild As IDisplayPanelChild = s.View

        secchild.SetDataContext(ViewModel)

        Return s

    End Function


    ''' <summary>
    ''' Adds a New Panel with NO session
    ''' </summary>
    ''' <param name="View"></param>
    ''' <param name="ViewModel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddPanel(View As Object, ViewModel As Object) As DisplayPanelViewModel

        Dim s As New DisplayPanelViewModel With {.View = View, .ViewModel = ViewModel, .MenuItemKey = ""}
        DisplayPanels.Add(s)
        Dim secchild As IDisplayPanelChild = CType(s.View, IDisplayPanelChild)
        secchild.SetDataContext(ViewModel)
        Return s

    End Function

    ''' <summary>
    ''' Adds The panel ignoring session requirement
    ''' </summary>
    ''' <param name="DisplayPanelViewModel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddPanel(DisplayPanelViewModel As DisplayPanelViewModel) As DisplayPanelViewModel

        DisplayPanels.Add(DisplayPanelViewModel)
        Dim secchild As IDisplayPanelChild = CType(DisplayPanelViewModel.View, IDisplayPanelChild)
        secchild.SetDataContext(DisplayPanelViewModel.ViewModel)

        ' A session starts only for a non-empty key, which matches RemovePanel, since it ends one
        ' only then.
        If DisplayPanelViewModel.MenuItemKey <> "" Then DisplayPanelViewModel.StartSession(DisplayPanelViewModel.MenuItemKey)

        Me.SelectedPanel = DisplayPanels.Count - 1

        Return DisplayPanelViewModel

    End Function

    Public Sub RemovePanel(DisplayPanelViewModel As DisplayPanelViewModel)

        If DisplayPanelViewModel.MenuItemKey <> "" Then DisplayPanelViewModel.EndSession()
        DisplayPanels.Remove(DisplayPanelViewModel)
        ' Selects the new last index: with three panels, removing one leaves index 1, and removing
        ' the only panel gives -1.
        If Me.SelectedPanel = DisplayPanels.Count - 1 Then Me.RaisePropertyChanged("CurrentDisplayPanel") Else Me.SelectedPanel = DisplayPanels.Count - 1

    End Sub

    Public Function GetPanel(PanelNo As Integer) As DisplayPanelViewModel
        Return DisplayPanels(PanelNo)
    End Function

    Public Function PrimaryPanel() As DisplayPanelViewModel

        Return DisplayPanels(0)

    End Function

    Public Function Panels() As IEnumerable(Of DisplayPanelViewModel)

        ' Returns the list itself, so callers see later adds and removals.
        Return DisplayPanels

    End Function


    Public Sub EndAllSessions()
        For Each p As DisplayPanelViewModel In DisplayPanels
            p.EndSession()
        Next

    End Sub

End Class
