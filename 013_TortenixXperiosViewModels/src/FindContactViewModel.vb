' Dialog view model that holds a contact collection as a bindable property and shows or hides
' toolbar tools depending on whether that collection has a current contact. Commands fall through
' to the base dialog handling.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class FindContactViewModel : Inherits DialogViewModel


#Region "Proeprties"
    Private m_LKContactViewModelCollection As LKContactViewModelCollection
    Public Property LKContactViewModelCollection As LKContactViewModelCollection
        Get
            Return m_LKContactViewModelCollection
        End Get
        Set(value As LKContactViewModelCollection)
            ' PropertyChanged is raised only when ChangePropertyValue returns True, and the
            ' property name is supplied here rather than in that call.
            If Me.ChangePropertyValue(Of LKContactViewModelCollection)(m_LKContactViewModelCollection, value, "") Then
                RaisePropertyChanged("LKContactViewModelCollection")
            End If
        End Set
    End Property
#End Region


#Region "Constructor"
    Public Sub New(RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        ' Root and parent are assigned before InitialiseViewModel runs, so both are already set
        ' when it is called.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = CType(ParentViewModel, IUpdateableViewModel)
        InitialiseViewModel()
    End Sub
#End Region


#Region "ToolBar"

    Public Overrides Function ShowToolBarTool(ByVal ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "SaveAndCloseRecord" : Return True
            Case "SaveRecord" : Return False
            Case "ExitWindow" : Return True
            ' If the collection is Nothing, the null-conditional yields Nothing, so the result is
            ' False and SelectContact stays hidden until a contact is current.
            Case "SelectContact" : Return LKContactViewModelCollection?.CurrentLKModel IsNot Nothing
            Case Else : Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select
    End Function

#End Region


#Region "Command"
    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Threading.Tasks.Task(Of CommandReplyContext)
        'Then pass through onto the default implementation

        Return Await MyBase.ProcessCommandAsync(Param)
    End Function
#End Region


End Class
