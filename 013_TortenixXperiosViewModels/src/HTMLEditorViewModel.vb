' A dialog view model that holds editable HTML body text; its save, data-load and save-check
' overrides each complete at once with a new ServerReplyContext, so edits to BodyHTML are its only
' state change.
Imports Tortenix.Xperios.Core


Public Class HTMLEditorViewModel
    Inherits DialogViewModel

    Public Sub New()
        MyBase.New()
        DefineMenuToolBar()
    End Sub

    Public Overrides Function SaveDataAsync() As Task(Of ServerReplyContext)
        Return Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Return Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Function OKToSaveAsync() As Task(Of ServerReplyContext)
        Return Task.FromResult(New ServerReplyContext)
    End Function

    Private m_BodyHTML As String
    Public Property BodyHTML As String
        Set(value As String)
            ' ChangePropertyValue guards this block, so assigning the same text again neither
            ' raises PropertyChanged nor marks the dialog modified.
            If ChangePropertyValue(m_BodyHTML, value) Then
                ' Each real change also marks the dialog modified and refreshes the toolbar.
                RaisePropertyChanged("BodyHTML")
                Modified = True
                ToolbarCoordinator.RefreshToolbarOnce()
            End If
        End Set
        Get
            Return m_BodyHTML
        End Get
    End Property

End Class
