' Drives a chat-assistant panel. The user picks a role template, types a Prompt and triggers
' actions through one command object, whose string parameter selects what to do. A send adds the
' question, then the awaited reply, to ChatSessionItems, which the view shows as the conversation;
' m_Chat keeps the messages exchanged so far. Changing the template clears both the visible items
' and the chat history, so the next prompt opens a new chat in the new role. The nested
' ChatSessionItemViewModel is one shown message, marked as from the user or the assistant.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

Public Class OpenAIViewModel
    Inherits BaseViewModel

    ''' <summary>
    ''' Starts on key 4 ("Admin User"). This runs during construction, which works because
    ''' TemplateList builds its list without using any other field.
    ''' </summary>
    Private m_SelectedTemplate As KeyValuePair(Of Integer, String) = TemplateList.Where(Function(x) x.Key = 4).FirstOrDefault
    Public Property SelectedTemplate As KeyValuePair(Of Integer, String)
        Get
            Return Me.m_SelectedTemplate
        End Get
        Set(value As KeyValuePair(Of Integer, String))
            If ChangePropertyValue(Me.m_SelectedTemplate, value, "") Then
                RaisePropertyChanged("SelectedTemplate")

                ' Clearing both keeps the display and the service history in step. The next
                ' SendPrompt then finds no messages and opens the chat with the new template.
                Me.ChatSessionItems.Clear()
                m_Chat.ClearChat()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A new list is built on every read. SendPrompt casts the keys to the chat service's
    ''' TemplateEnum, so each key must have a matching member there.
    ''' </summary>
    Public ReadOnly Property TemplateList As List(Of KeyValuePair(Of Integer, String))
        Get
            Return New List(Of KeyValuePair(Of Integer, String))() From {
                New KeyValuePair(Of Integer, String)(0, "None"),
                New KeyValuePair(Of Integer, String)(1, "Teacher Portal User"),
                New KeyValuePair(Of Integer, String)(2, "Parent Portal User"),
                New KeyValuePair(Of Integer, String)(3, "School Portal User"),
                New KeyValuePair(Of Integer, String)(4, "Admin User"),
                New KeyValuePair(Of Integer, String)(5, "Database User"),
                New KeyValuePair(Of Integer, String)(6, "Brochure User")
            }
        End Get
    End Property

    ' The assistant's chat service; its template keys are TemplateList's keys.
    Private ReadOnly m_Chat As New Tortenix.Xperios.OpenAI.TortenixChat

    Private m_Prompt As String
    Public Property Prompt As String
        Get
            Return Me.m_Prompt
        End Get
        Set(value As String)
            If ChangePropertyValue(Me.m_Prompt, value, "") Then
                RaisePropertyChanged("Prompt")
            End If
        End Set
    End Property

    Private m_ChatSessionItems As ObservableCollection(Of ChatSessionItemViewModel) = New ObservableCollection(Of ChatSessionItemViewModel)()
    Public Property ChatSessionItems As ObservableCollection(Of ChatSessionItemViewModel)
        Get
            Return Me.m_ChatSessionItems
        End Get
        Set(value As ObservableCollection(Of ChatSessionItemViewModel))
            If ChangePropertyValue(Me.m_ChatSessionItems, value, "") Then
                RaisePropertyChanged("ChatSessionItems")
            End If
        End Set
    End Property

    Public ReadOnly Property Assistant_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Assistant_ToolTip", "Select an Assistant Context or enter your own")
        End Get
    End Property

    Private m_MenuBarButtonCommand As Object
    Public ReadOnly Property MenuBarButtonCommand As Object
        Get
            ' The command is created on first read from the factory that Bootstrapper resolves,
            ' then reused, so bindings always get the same command instance.
            If Me.m_MenuBarButtonCommand Is Nothing Then
                Dim commandFactory As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                Me.m_MenuBarButtonCommand = commandFactory.CreateCommandInstance(AddressOf MenuBarButtonCommandExecuteAsync, AddressOf MenuBarButtonCommandCanExecute)
            End If
            Return Me.m_MenuBarButtonCommand
        End Get
    End Property
    ''' <summary>
    ''' The command is never disabled; the action is chosen inside the execute method.
    ''' </summary>
    Private Function MenuBarButtonCommandCanExecute(Arg As Object) As Boolean
        Return True
    End Function
    Private Async Function MenuBarButtonCommandExecuteAsync(Param As Object) As Task(Of Boolean)
        ' A parameter that matches neither case does nothing, but the method still returns True.
        Select Case CStr(Param)

            Case "SendPrompt"
                Dim Question As String = Me.Prompt
                ' The prompt is copied and cleared before the await, so the input box empties at
                ' once while the reply is pending.
                Me.Prompt = ""
                ' A chat starts, or starts again after clearing, with the selected role's instructions.
                If m_Chat.chatMessages.Count = 0 Then m_Chat.OpenChat(CType(SelectedTemplate.Key, Tortenix.Xperios.OpenAI.TortenixChat.TemplateEnum))
                ' The question is shown before the await, and the answer is added only after
                ' SendPromptAsync completes. If that call throws, the question stays in the list
                ' with no answer.
                Me.ChatSessionItems.Add(New ChatSessionItemViewModel(ChatSessionItemViewModel.ResponseTypeEnum.User, Question))
                Me.ChatSessionItems.Add(New ChatSessionItemViewModel(ChatSessionItemViewModel.ResponseTypeEnum.Assistant, Await m_Chat.SendPromptAsync(Question)))

            Case "ClearChat"
                Me.ChatSessionItems.Clear()
                m_Chat.ClearChat()

        End Select

        ' Completes with True for every parameter, so the command never reports a failure.
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' One message line in the conversation. Its ResponseType has no setter, so it is fixed at
    ''' construction, while Text can still change and raise its event.
    ''' </summary>
    Public Class ChatSessionItemViewModel
        Inherits BaseViewModel

        Private m_ResponseType As ResponseTypeEnum
        Public ReadOnly Property ResponseType As ResponseTypeEnum
            Get
                Return m_ResponseType
            End Get
        End Property

        Private m_Text As String
        Public Property Text As String
            Get
                Return Me.m_Text
            End Get
            Set(value As String)
                If ChangePropertyValue(Me.m_Text, value, "") Then
                    RaisePropertyChanged("Text")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This constructor leaves ResponseType at 0, which is neither User nor Assistant.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ResponseType As ResponseTypeEnum, Text As String)
            MyBase.New()
            ' The fields are set directly, so construction raises no change events.
            m_ResponseType = ResponseType
            m_Text = Text
        End Sub

        Public Enum ResponseTypeEnum
            User = 1
            Assistant = 2
        End Enum
    End Class

End Class
