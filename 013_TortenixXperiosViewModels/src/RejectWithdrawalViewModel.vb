Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Dialog for entering the reason a pupil's withdrawal request is rejected. The tooltip tells staff
''' that the reason is added to the rejection email. Title and PupilActivityViewModel stay Nothing
''' until a caller assigns them.
''' </summary>
Public Class RejectWithdrawalViewModel
    Inherits DialogViewModel

    Private m_Title As String
    Private m_PupilActivityViewModel As IPupilActivityViewModel
    Private m_RejectWithdrawalRequestReason As String

    Public Property Title As String
        Get
            Return m_Title
        End Get
        Set(value As String)
            ' Change notification is raised only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(Of String)(m_Title, value, "") Then
                RaisePropertyChanged("Title")
            End If
        End Set
    End Property

    Public Property PupilActivityViewModel As IPupilActivityViewModel
        Get
            Return m_PupilActivityViewModel
        End Get
        Set(value As IPupilActivityViewModel)
            If Me.ChangePropertyValue(Of IPupilActivityViewModel)(m_PupilActivityViewModel, value, "") Then
                RaisePropertyChanged("PupilActivityViewModel")
            End If
        End Set
    End Property

    Public Property RejectWithdrawalRequestReason As String
        Get
            Return m_RejectWithdrawalRequestReason
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_RejectWithdrawalRequestReason, value, "") Then
                RaisePropertyChanged("RejectWithdrawalRequestReason")
            End If
        End Set
    End Property


    Public ReadOnly Property RejectWithdrawalRequestReason_Label As String
        Get
            Return "Rejection Reason"
        End Get
    End Property


    Public ReadOnly Property RejectWithdrawalRequestReason_ToolTip As String
        Get
            Return "Provide the reason for the rejection.  This will be added to the email sent detailing the rejection"
        End Get
    End Property

    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        Me.SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel

        InitialiseViewModel()

    End Sub

#Region "Toolbar"

    ''' <summary>
    ''' No toolbar keys are handled here, so every key goes to the base dialog.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select
    End Function

#End Region

    ''' <summary>
    ''' No commands are handled here, so every command is passed to the base dialog.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim Cmd As String = Param


        Return Await MyBase.ProcessCommandAsync(Param)

    End Function


End Class
