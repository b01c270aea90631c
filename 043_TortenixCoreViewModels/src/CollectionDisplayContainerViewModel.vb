Public Class CollectionDisplayContainerViewModel
    Inherits BaseViewModel
    Implements IContainerViewModel

    Sub New()
        ContainerID = Guid.NewGuid
    End Sub

    Private _ContainerID As Guid
    Public Property ContainerID As Guid Implements IContainerViewModel.ContainerID
        Get
            Return _ContainerID
        End Get
        Set(ByVal value As Guid)
            _ContainerID = value
        End Set
    End Property

    Private _LKViewModelCollection As ILKBaseViewModelCollection
    Public Property LKViewModelCollection As ILKBaseViewModelCollection Implements IContainerViewModel.LKViewModelCollection
        Get
            Return _LKViewModelCollection
        End Get
        Set(ByVal value As ILKBaseViewModelCollection)
            _LKViewModelCollection = value
        End Set
    End Property

    Private _DisplayPanelCollectionViewModel As DisplayPanelCollectionViewModel
    Public Property DisplayPanelCollectionViewModel As DisplayPanelCollectionViewModel Implements IContainerViewModel.DisplayPanelCollectionViewModel
        Get
            Return _DisplayPanelCollectionViewModel
        End Get
        Set(ByVal value As DisplayPanelCollectionViewModel)
            _DisplayPanelCollectionViewModel = value
        End Set
    End Property

    Private _MenuItem As MenuItem
    Public Property MenuItem As MenuItem Implements IContainerViewModel.MenuItem
        Get
            Return _MenuItem
        End Get
        Set(ByVal value As MenuItem)
            _MenuItem = value
        End Set
    End Property

    Public ReadOnly Property RecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' Only panel 0 counts as the record card; any other view model there gives Nothing.
            If DisplayPanelCollectionViewModel.PanelCnt = 0 Then
                Return Nothing
            ElseIf GetType(IRecordCardBaseViewModel).IsAssignableFrom(DisplayPanelCollectionViewModel.GetPanel(0).ViewModel.GetType) Then
                Return DisplayPanelCollectionViewModel.GetPanel(0).ViewModel
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property RecordCardContainerViewVisible As Boolean
        Get
            If RecordCardViewModel Is Nothing Then
                Return False
            ElseIf RecordCardViewModel.ID = Guid.Empty Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Sub Closing() Implements IContainerViewModel.Closing
        For Each p As DisplayPanelViewModel In Me.DisplayPanelCollectionViewModel.Panels
            ' View models that are not IBaseViewModel get no closing notice.
            If GetType(IBaseViewModel).IsAssignableFrom(p.ViewModel.GetType) Then
                CType(p.ViewModel, IBaseViewModel).ContainerClosing()
            End If
        Next
    End Sub

    Async Function SelectRecordCardAsync() As Task(Of ServerReplyContext)
        ' Reuse the open card when panel 0 already holds a record card bound to the current LK
        ' model's ID; the empty reply means nothing was reloaded.
        If Not (RecordCardViewModel Is Nothing OrElse RecordCardViewModel.LKViewModel Is Nothing OrElse RecordCardViewModel.LKViewModel.ID <> Me.LKViewModelCollection.CurrentLKModel.ID) Then
            Return New ServerReplyContext
        End If

        Dim recordCard As IRecordCardBaseViewModel = Me.MenuItem.GetViewModel
        recordCard.ParentUpdateableViewModel = Nothing
        recordCard.ParentContainerViewModel = Me
        recordCard.RecordCardViewModelCreate(Me.LKViewModelCollection.CurrentLKModel, Me.MenuItem)
        recordCard.ItemTypeDsc = Me.MenuItem.FullDesc
        ' The new card replaces the panel set before its data loads, so it is the panel 0 that
        ' RecordCardViewModel returns.
        Me.DisplayPanelCollectionViewModel.Reset(recordCard)
        recordCard.RefreshToolBar(True)
        Dim SRC As ServerReplyContext = Await recordCard.LoadSelectedRecordCardAsync
        Return SRC
    End Function

    Async Function CloseRecordCardAsync() As Task(Of Boolean)
        ' With no record card there is nothing unsaved, so closing may go ahead.
        If Me.RecordCardViewModel Is Nothing Then Return True

        Return Await Me.RecordCardViewModel.UpdateRequiredAsync
    End Function

    Async Function UpdateRequiredAsync() As Task(Of Boolean) Implements IContainerViewModel.UpdateRequiredAsync
        ' Panels are asked in order, and the first refusal returns False at once, so later panels
        ' are not asked and keep their Modified flags.
        For Each d As DisplayPanelViewModel In Me.DisplayPanelCollectionViewModel.Panels
            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(d.ViewModel.GetType) Then
                Dim r As IRecordCardBaseViewModel = d.ViewModel
                If Not Await r.UpdateRequiredAsync() Then Return False
                ' The flag is cleared only after this panel confirms or saves.
                r.Modified = False
            ElseIf GetType(IDialogViewModel).IsAssignableFrom(d.ViewModel.GetType) Then
                Dim dlg As IDialogViewModel = d.ViewModel
                If Not Await dlg.UpdateRequiredAsync Then Return False
                dlg.Modified = False
            End If
        Next

        Return True
    End Function


End Class
