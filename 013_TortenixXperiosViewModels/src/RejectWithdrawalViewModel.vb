' Collects the reason for rejecting a pupil's withdrawal request and hands it to the pupil
' activity's parent collection to apply. The caller supplies the activity through
' PupilActivityViewModel, and the user enters RejectWithdrawalRequestReason. The SaveRecord
' command then passes both the activity and this dialog to GetRejectWithdrawalViewModelAsync, and
' the dialog closes only if that call returns True.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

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
            ' Notification is raised only when ChangePropertyValue reports that the stored value
            ' actually changed, so re-assigning the same title stays silent.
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

    ''' <summary>
    ''' Only the root and parent are set here, so the caller must assign PupilActivityViewModel
    ''' afterwards; while it is Nothing, SaveRecord falls through to the base dialog.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        Me.SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel

        InitialiseViewModel()

    End Sub

#Region "Toolbar"

    ''' <summary>
    ''' Apply Changes shows once the rejection's reason is given; any other key is the base dialog's.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "SaveRecord"
                ' Both Nothing and an empty string hide the tool, so a reason must contain at
                ' least one character before the rejection can be applied.
                Return Not String.IsNullOrEmpty(RejectWithdrawalRequestReason)
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Apply Changes rejects the request: the pupil activity's list sets and saves it as the rejection
    ''' leaves it (GetRejectWithdrawalViewModelAsync), then the dialog closes (SaveAction). Every other
    ''' command is passed to the base dialog.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' Param is narrowed to String by implicit conversion, so any command object is compared by
        ' its string form.
        Dim Cmd As String = Param
        If Cmd = "SaveRecord" AndAlso PupilActivityViewModel IsNot Nothing Then
            ' A False result leaves the dialog open, yet the command is still reported as handled,
            ' so the base dialog never also processes SaveRecord.
            If Await PupilActivityViewModel.ParentCollection.GetRejectWithdrawalViewModelAsync(PupilActivityViewModel, Me) Then SaveAction?.Invoke()
            Return New CommandReplyContext(True)
        End If


        Return Await MyBase.ProcessCommandAsync(Param)

    End Function


End Class
