''' <summary>
''' Window container holding one panel collection. Title and WindowIcon are read from the
''' primary panel's view model.
''' </summary>
Public Class SingleDisplayContainerViewModel
    Inherits BaseViewModel
    Implements IContainerViewModel

    Public Property ContainerID As System.Guid Implements IContainerViewModel.ContainerID
        Get
            Return _ContainerID
        End Get
        Set(value As System.Guid)
            _ContainerID = value
        End Set
    End Property
    Private _ContainerID As Guid

    Public Property DisplayPanelCollectionViewModel As DisplayPanelCollectionViewModel Implements IContainerViewModel.DisplayPanelCollectionViewModel
        Get
            Return _DisplayPanelCollectionViewModel
        End Get
        Set(value As DisplayPanelCollectionViewModel)
            _DisplayPanelCollectionViewModel = value
        End Set
    End Property
    Private _DisplayPanelCollectionViewModel As DisplayPanelCollectionViewModel

    Public Property LKViewModelCollection As ILKBaseViewModelCollection Implements IContainerViewModel.LKViewModelCollection
        Get
            Return _LKViewModelCollection
        End Get
        Set(value As ILKBaseViewModelCollection)
            _LKViewModelCollection = value
        End Set
    End Property
    Private _LKViewModelCollection As ILKBaseViewModelCollection

    Public Property MenuItem As MenuItem Implements IContainerViewModel.MenuItem
        Get
            Return _MenuItem
        End Get
        Set(value As MenuItem)
            _MenuItem = value
        End Set
    End Property
    Private _MenuItem As MenuItem

    Public ReadOnly Property Title As String
        Get
            ' PrimaryPanel.ViewModel must not be Nothing, because GetType is called on it.
            ' Record cards are tested first, so a view model implementing both interfaces
            ' takes the record card branch.
            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel.GetType) Then
                Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IRecordCardBaseViewModel).ItemTypeDsc
            ElseIf GetType(IDialogViewModel).IsAssignableFrom(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel.GetType) Then
                ' A dialog's menu item description takes priority over its DialogName.
                If CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.MenuItem IsNot Nothing Then
                    Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.MenuItem.FullDesc
                Else
                    Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.DialogName
                End If
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property WindowIcon As String
        Get
            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel.GetType) Then
                Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IRecordCardBaseViewModel)?.MenuItem?.ItemIconName
            ElseIf GetType(IDialogViewModel).IsAssignableFrom(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel.GetType) Then
                ' Uses the same order as Title: the menu item icon first, then IconPath.
                If CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.MenuItem IsNot Nothing Then
                    Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.MenuItem?.ItemIconName
                Else
                    Return CType(DisplayPanelCollectionViewModel.PrimaryPanel.ViewModel, IDialogViewModel)?.IconPath
                End If
            Else
                Return ""
            End If
        End Get
    End Property

    Public Sub Closing() Implements IContainerViewModel.Closing
        ' Every panel implementing IBaseViewModel is told the container is closing; other
        ' panels are skipped.
        For Each ViewModel In DisplayPanelCollectionViewModel.Panels()
            If GetType(IBaseViewModel).IsAssignableFrom(ViewModel.ViewModel.GetType) Then
                CType(ViewModel.ViewModel, IBaseViewModel).ContainerClosing()
            End If
        Next
    End Sub

    Public Async Function UpdateRequiredAsync() As Task(Of Boolean) Implements IContainerViewModel.UpdateRequiredAsync

        ' Cards are checked one at a time in panel order. The first False stops the loop, so
        ' earlier cards are already marked unmodified and later ones are left as they were.
        For Each ViewModel In DisplayPanelCollectionViewModel.Panels()
            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(ViewModel.ViewModel.GetType) Then
                If Await CType(ViewModel.ViewModel, IRecordCardBaseViewModel).UpdateRequiredAsync() = False Then Return False
                CType(ViewModel.ViewModel, IRecordCardBaseViewModel).Modified = False
            End If
        Next

        ' Also True when no panel holds a record card.
        Return True
    End Function

    Public Sub New()
        ' Each container gets its own identifier at construction.
        ContainerID = Guid.NewGuid()
    End Sub

End Class
