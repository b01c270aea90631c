''' <summary>
''' Holds an editor dialog's HTML body; its save, load and save-check overrides do no work and
''' return an already completed task that carries a new ServerReplyContext.
''' </summary>
Public Class HTMLEditorViewModel
    Inherits DialogViewModel

    Private m_BodyHTML As String

    Public Sub New()
        DefineMenuToolBar()


    End Sub

    Public Overrides Function SaveDataAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        Return Task(Of ServerReplyContext).FromResult(New ServerReplyContext)
    End Function

    Public Overrides Function InitialiseDataloadAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        Return Task(Of ServerReplyContext).FromResult(New ServerReplyContext)
    End Function

    Public Overrides Function OKToSaveAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        Return Task(Of ServerReplyContext).FromResult(New ServerReplyContext)
    End Function

    Public Property BodyHTML As String
        Get
            Return m_BodyHTML
        End Get

        Set(value As String)
            ' Only a real change marks the dialog modified and refreshes the toolbar.
            If ChangePropertyValue(Me.m_BodyHTML, value) Then
                RaisePropertyChanged("BodyHTML")
                Modified = True
                RefreshToolBar(False)
            End If
        End Set

    End Property


End Class
