''' <summary>
''' DisplayPanel
''' </summary>
''' <remarks>The DisplayPanelViewModel separates the ViewModel and the MainWindow View
''' This allows the View to also display the Alert Dialog Window 
''' Which displays the AlertDialog.vb (view)
''' The alert dialog modelview is then added to the mainWindow model view
''' and acts as the datacontext for the alert View
''' When closed from the View the Dialog ModelView will execute the DialogClosing event which will
''' remove the alert dialog model view from the main window model view
''' This will automatically remove the view
''' </remarks>
Partial Public Class DisplayPanelViewModel
    Inherits BaseViewModel

    Private m_View As Object
    Public Property View As Object Implements IDisplayPanelViewModel.View
        Get
            Return m_View
        End Get
        Set(value As Object)
            If ChangePropertyValue(Me.m_View, value) Then
                RaisePropertyChanged("View")
            End If
        End Set
    End Property

    Private m_ViewModel As IUpdateableViewModel

    Public Property Session As ISession Implements IDisplayPanelViewModel.Session

    Public Sub StartSession(MenuItemKey As String)
        ' With no SessionManager nothing starts and any existing Session is kept.
        If Bootstrapper.SessionManager IsNot Nothing Then Session = Bootstrapper.SessionManager.StartSession(MenuItemKey)
    End Sub

    Public Sub EndSession() Implements IDisplayPanelViewModel.EndSession
        ' Clearing Session makes a repeated call do nothing, so Reset, RemovePanel and
        ' EndAllSessions never end one session twice.
        If Session IsNot Nothing Then
            Bootstrapper.SessionManager.EndSession(Session)
            Session = Nothing
        End If
    End Sub


End Class
