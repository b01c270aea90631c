' Provides the base for lookup-list view models: it holds the current selection, debounces typed
' filter text into a filter string, and drives a timed help popup and an additional-filter toggle,
' raising change notifications for bound views. Subclasses supply LoadLookupItemsAsync and may
' override the hooks FilterChanged, ShowFilterChanged, RefreshModifiedItem, GetFilteredLKList and
' LoadLargeTableLKRecords, which here do nothing or return Nothing or False. Text typed into
' LKFilterText restarts a 250 ms one-shot timer whose callback writes LKFilter, which then runs
' FilterChanged and raises "vmFilteredLK". Setting CurrentLKModel can be vetoed by
' CollectionDisplayContainerViewModel; otherwise it queues a record-card refresh and passes the
' value to SelectedAction.
#Region " Imports "

Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

#End Region

Public MustInherit Class LKBaseViewModelCollection
    Inherits BaseViewModel
    Implements IHelpPopup
    Implements Tortenix.Core.ViewModels.ILKBaseViewModelCollection

#Region " Private Properties "

    ''' <summary>
    ''' Holds the single pending debounce timer; every text change replaces it, and the callback
    ''' compares itself against this field to drop stale firings.
    ''' </summary>
    Private FilterTimer As System.Threading.Timer
    ''' <summary>
    ''' Created when HelpPopupEnabled turns on and discarded when the filter text changes or help is
    ''' turned off.
    ''' </summary>
    Private HelpTimer As System.Threading.Timer

#End Region

#Region " Properties "

    Public Property MenuItem As MenuItem Implements ILKBaseViewModelCollection.MenuItem

    ''' <summary>
    ''' Protected Friend so that subclasses and ClearLastSelected can write the selection directly,
    ''' without the veto, notification and SelectedAction of the CurrentLKModel setter.
    ''' </summary>
    Protected Friend m_CurrentLKModel As ILKBaseViewModel

    Private m_LKFilter As String = ""
    ''' <summary>
    ''' Starts as Nothing, unlike m_LKFilter, which starts as "".
    ''' </summary>
    Private m_LKFilterText As String
    Private m_ShowHelpPopup As Boolean = False

    Private m_LookupCommand As Object

    Private m_ShowAdditionalFilterArea As Boolean = False

    Private m_ShowAdditionalFilterOn As Boolean

    Private m_FilterByType As Boolean

    Private m_ShowAdditionalFilterOff As Boolean

    ''' <summary>
    ''' Optional; when Nothing, CurrentLKModel assignments are never vetoed and no record-card
    ''' refresh is queued.
    ''' </summary>
    Public Property CollectionDisplayContainerViewModel As CollectionDisplayContainerViewModel

    ''' <summary>
    ''' Receives each non-Nothing value assigned through CurrentLKModel, even when it equals the
    ''' current one.
    ''' </summary>
    Public Property SelectedAction As Action(Of ILKBaseViewModel) Implements ILKBaseViewModelCollection.SelectedAction

    Protected Sub New()

    End Sub

    ''' <summary>
    ''' These labels come from EnsembleViewModel.GetTextString, with the English text as the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property MoreFilters_Label As String
        Get
            Return EnsembleViewModel.GetTextString("MoreFilters_Label", "More Filters")
        End Get
    End Property

    Public ReadOnly Property ShowFilters_Label As String
        Get
            Return EnsembleViewModel.GetTextString("ShowFilters_Label", "Show additional filters")
        End Get
    End Property

    Public ReadOnly Property HideFilters_Label As String
        Get
            Return EnsembleViewModel.GetTextString("HideFilters_Label", "Hide additional filters")
        End Get
    End Property

#End Region

#Region " Custom Event Handlers "

    Public Overridable Sub RefreshModifiedItem(ID As System.Guid) Implements ILKBaseViewModelCollection.RefreshModifiedItem

    End Sub

#End Region

#Region " Populate "

#End Region

#Region " Public Properties "

    Public Overridable Property CurrentLKModel As ILKBaseViewModel Implements Core.ViewModels.ILKBaseViewModelCollection.CurrentLKModel
        Get
            Return m_CurrentLKModel
        End Get
        Set(value As ILKBaseViewModel)

            ' When the container reports that no update is required, the whole assignment is
            ' dropped: the field, the notification, the card refresh and SelectedAction are all
            ' skipped.
            If CollectionDisplayContainerViewModel IsNot Nothing Then
                If Not CollectionDisplayContainerViewModel.UpdateRequired() Then
                    Exit Property
                End If
            End If

            If ChangePropertyValue(m_CurrentLKModel, value) Then
                RaisePropertyChanged("CurrentLKModel")
            End If

            ' The refresh runs on a thread-pool task that is not awaited, so the setter returns
            ' before it finishes; it is queued even when the value did not change.
            If CollectionDisplayContainerViewModel IsNot Nothing Then
                System.Threading.Tasks.Task.Run(
                Async Function()
                    Await CollectionDisplayContainerViewModel.SelectRecordCard(False)
                End Function)
            End If

            ' Clearing the selection to Nothing does not invoke SelectedAction.
            If value IsNot Nothing Then
                If SelectedAction IsNot Nothing Then
                    SelectedAction.Invoke(value)
                End If
            End If

        End Set
    End Property

#End Region

#Region " Populate "

    ''' <summary>
    ''' Callers that omit the arguments get an empty predicate and UserMaster False.
    ''' </summary>
    Public MustOverride Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UserMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

    Public Overridable Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext) Implements ILKBaseViewModelCollection.InitialLoadLookupItemsAsync

        Return Await LoadLookupItemsAsync("", False)

    End Function

#End Region

#Region " Overridables, Proerties "

    Public Property LKFilter As String Implements ILKBaseViewModelCollection.LKFilter
        Get
            Return m_LKFilter
        End Get
        Set(value As String)
            ' FilterChanged runs before "vmFilteredLK" is raised, so a subclass has updated its
            ' state by the time views re-read the list.
            If ChangePropertyValue(m_LKFilter, value) Then
                FilterChanged()
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Public Overridable Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel) Implements ILKBaseViewModelCollection.GetFilteredLKList
        Return Nothing
    End Function

    Public Overridable Function LoadLargeTableLKRecords() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Debounces typing: for "a", "ab" and "abc" entered within 250 ms, each assignment replaces
    ''' the timer, and only the last one fires, setting LKFilter to "abc".
    ''' </summary>
    Public Property LKFilterText As String Implements ILKBaseViewModelCollection.LKFilterText
        Get
            Return m_LKFilterText
        End Get
        Set(value As String)
            If ChangePropertyValue(m_LKFilterText, value) Then

                ' Typing hides the help popup.
                ShowHelpPopup = False

                'Simple monkey dance
                If FilterTimer IsNot Nothing Then
                    FilterTimer.Change(-1, -1)
                    FilterTimer.Dispose()
                    FilterTimer = Nothing
                End If

                ' The help timer is only created again when HelpPopupEnabled changes from False to
                ' True.
                If HelpTimer IsNot Nothing Then
                    HelpTimer.Change(-1, -1)
                    HelpTimer.Dispose()
                    HelpTimer = Nothing
                End If

                ' Declared before it is constructed so that the callback can capture it and
                ' compare it with FilterTimer.
                Dim NewFilterTimer As System.Threading.Timer = Nothing
                ' Both due time and period are Infinite, so the timer cannot fire before
                ' FilterTimer is assigned; Change then starts it once, 250 ms later.
                NewFilterTimer = New System.Threading.Timer(Sub()
                                                             ' The timer is created to fire once; a callback from
                                                             ' a timer that a later keystroke replaced does nothing.
                                                             If NewFilterTimer IsNot Me.FilterTimer Then Return
                                                             LKFilter = value
                                                             RaisePropertyChanged("vmFilteredLK")
                                                         End Sub, Nothing, System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)
                FilterTimer = NewFilterTimer
                NewFilterTimer.Change(250, System.Threading.Timeout.Infinite)


            End If
        End Set
    End Property

    Public Property ShowHelpPopup As Boolean Implements ILKBaseViewModelCollection.ShowHelpPopup
        Get
            Return m_ShowHelpPopup
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowHelpPopup, value) Then
                RaisePropertyChanged("ShowHelpPopup")
            End If
        End Set
    End Property

    Public Overridable Sub FilterChanged() Implements ILKBaseViewModelCollection.FilterChanged

    End Sub

    ''' <summary>
    ''' Built on first access through the ICommandFactory resolved from Bootstrapper and then
    ''' cached; the command parameter is routed to LookupCommandExecute.
    ''' </summary>
    Public ReadOnly Property LookupCommand As Object Implements ILKBaseViewModelCollection.LookupCommand
        Get
            If m_LookupCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_LookupCommand = CommandFactory.CreateCommandInstance(Sub(Param) LookupCommandExecute(Param), Function() LookupCommandCanExecute)
            End If
            Return m_LookupCommand
        End Get
    End Property

    Public Property ShowAdditionalFilterArea As Boolean
        Get
            Return m_ShowAdditionalFilterArea
        End Get
        Set(value As Boolean)
            ' On and Off are notified as well, because their getters depend on the area flag.
            If ChangePropertyValue(m_ShowAdditionalFilterArea, value) Then
                RaisePropertyChanged("ShowAdditionalFilterArea")
                RaisePropertyChanged("ShowAdditionalFilterOn")
                RaisePropertyChanged("ShowAdditionalFilterOff")
            End If
        End Set
    End Property

    Public Property ShowAdditionalFilterOn As Boolean
        Get
            ' While the area is hidden, this reads False but the stored value is kept and shows
            ' again once the area is shown.
            If ShowAdditionalFilterArea Then
                Return m_ShowAdditionalFilterOn
            End If
            Return False
        End Get
        Set(Value As Boolean)
            If ChangePropertyValue(m_ShowAdditionalFilterOn, Value) Then
                RaisePropertyChanged("ShowAdditionalFilterOn")
                ' Only On changes run the ShowFilterChanged hook; Off changes do not.
                ShowFilterChanged()
            End If
        End Set
    End Property

    Public Property ShowAdditionalFilterOff As Boolean
        Get
            If ShowAdditionalFilterArea Then
                Return m_ShowAdditionalFilterOff
            End If
            Return False
        End Get
        Set(Value As Boolean)
            If ChangePropertyValue(m_ShowAdditionalFilterOff, Value) Then
                RaisePropertyChanged("ShowAdditionalFilterOff")
            End If
        End Set
    End Property

    Public Overridable Sub ShowFilterChanged()

    End Sub

    Public Property FilterByType As Boolean
        Get
            Return m_FilterByType
        End Get
        Set(Value As Boolean)
            If ChangePropertyValue(m_FilterByType, Value) Then
                RaisePropertyChanged("FilterByType")
            End If
        End Set
    End Property

#End Region

#Region " Public Methods "

    Public ReadOnly Property StartTyping_Label As String
        Get
            ' Uses Language.GetLanguageString, unlike the other labels, which use
            ' EnsembleViewModel.
            Return Language.GetLanguageString("StartTyping_Label", "Start typing a description")
        End Get
    End Property

    ''' <summary>
    ''' Makes views re-read vmFilteredLK without changing the filter.
    ''' </summary>
    Public Sub RefreshLookupList() Implements ILKBaseViewModelCollection.RefreshLookupList
        RaisePropertyChanged("vmFilteredLK")
    End Sub


    ''' <summary>
    ''' The command can execute at any time.
    ''' </summary>
    Private Function LookupCommandCanExecute() As Boolean Implements ILKBaseViewModelCollection.LookupCommandCanExecute
        Return True
    End Function

    Private Sub LookupCommandExecute(Param As String) Implements ILKBaseViewModelCollection.LookupCommandExecute
        Select Case Param
            ' A double-click parameter is accepted and has no effect.
            Case "DoubleClick"
                Return
            ' FilterOn switches the additional filters on, so the Off button shows and the On
            ' button hides; FilterOff does the reverse. Off is set first, so ShowFilterChanged
            ' already sees the new Off value. Other parameters are ignored.
            Case "FilterOn"
                ShowAdditionalFilterOff = True
                ShowAdditionalFilterOn = False
            Case "FilterOff"
                ShowAdditionalFilterOff = False
                ShowAdditionalFilterOn = True
        End Select

    End Sub


    ''' <summary>
    ''' Returns the same text for every control name.
    ''' </summary>
    Public Overridable Function GetHelpText(ControlName As String) As String Implements Core.ViewModels.IHelpPopup.GetHelpText
        Return "Enter the first few characters of the name"
    End Function

    Public Property HelpPopupEnabled As Boolean Implements Core.ViewModels.IHelpPopup.HelpPopupEnabled
        Get
            Return m_HelpPopupEnabled
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_HelpPopupEnabled, value) Then
                If value Then
                    If HelpTimer Is Nothing Then
                        ' Fires first after 10 seconds and then every 10 seconds until it is
                        ' stopped.
                        HelpTimer = New System.Threading.Timer(Sub() HelpTimerElapsed(), Nothing, 10000, 10000)
                    Else
                        FilterTimer.Change(10000, 10000)
                    End If
                Else
                    ' Turning help off stops and disposes the timer; a popup that is already shown
                    ' stays as it is.
                    If HelpTimer IsNot Nothing Then
                        HelpTimer.Change(-1, -1)
                        HelpTimer.Dispose()
                        HelpTimer = Nothing
                    End If
                End If
                RaisePropertyChanged("HelpPopupEnabled")
            End If
        End Set
    End Property
    Private m_HelpPopupEnabled As Boolean = False

    Private m_EmbeddedInConsole As Boolean
    ''' <summary>
    ''' Defaults: full opacity and auto-select on.
    ''' </summary>
    Private m_LookupOpacity As Decimal = 1
    Private m_AutoSelect As Boolean = True
    Private m_isLoaded As Boolean

#Region " Members of the current program's lookup lists "

    Public Property EmbeddedInConsole As Boolean Implements ILKBaseViewModelCollection.EmbeddedInConsole
        Get
            Return m_EmbeddedInConsole
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_EmbeddedInConsole, value) Then RaisePropertyChanged("EmbeddedInConsole")
        End Set
    End Property

    Public Property LookupOpacity As Decimal Implements ILKBaseViewModelCollection.LookupOpacity
        Get
            Return m_LookupOpacity
        End Get
        Set(value As Decimal)
            If ChangePropertyValue(m_LookupOpacity, value) Then RaisePropertyChanged("LookupOpacity")
        End Set
    End Property

    Public Property AutoSelect As Boolean Implements ILKBaseViewModelCollection.AutoSelect
        Get
            Return m_AutoSelect
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AutoSelect, value) Then RaisePropertyChanged("AutoSelect")
        End Set
    End Property

    ''' <summary>Flag if the control is fully loaded.</summary>
    Public Property IsLoaded As Boolean Implements ILKBaseViewModelCollection.IsLoaded
        Get
            Return m_isLoaded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_isLoaded, value) Then RaisePropertyChanged("isLoaded")
        End Set
    End Property

    ''' <summary>Set by the control that populates the lookup list.</summary>
    Public Property SelectedLKModel As ILKBaseViewModel Implements ILKBaseViewModelCollection.SelectedLKModel

    Public Property SelectedViewModel As IUpdateableViewModel Implements ILKBaseViewModelCollection.SelectedViewModel

    ''' <summary>Lets a repeat selection of the current record go through CurrentLKModel again.</summary>
    Public Sub ClearLastSelected() Implements ILKBaseViewModelCollection.ClearLastSelected
        ' Writes the field directly, so there is no veto, no notification and no SelectedAction
        ' call.
        m_CurrentLKModel = Nothing
    End Sub

    ''' <summary>
    ''' The lists' SetSelected: -1 picks the first shown, non-archived item of vmFilteredLK, another
    ''' index that item.
    ''' </summary>
    Public Overridable Function SetSelectedAsync(Index As Integer) As Task Implements ILKBaseViewModelCollection.SetSelectedAsync
        ' Reads vmFilteredLK through GetValue; when it is Nothing, the selection is left
        ' unchanged.
        Dim Items = CType(GetValue("vmFilteredLK"), IEnumerable)?.Cast(Of LKBaseViewModel)()
        ' For example, with items [A shown and archived, B shown], -1 selects B; an index past the
        ' end assigns Nothing through the setter, so SelectedAction is not called.
        If Items IsNot Nothing Then CurrentLKModel = If(Index = -1, Items.FirstOrDefault(Function(x) x.ShowItem And Not x.Archive), Items.ElementAtOrDefault(Index))
        Return Task.CompletedTask
    End Function

    Public Function SetCurrentLKViewModelAsync(SelectedLKViewModel As ILKBaseViewModel) As Task Implements ILKBaseViewModelCollection.SetCurrentLKViewModelAsync
        ' Goes through the setter, so the container's veto and SelectedAction apply.
        CurrentLKModel = SelectedLKViewModel
        Return Task.CompletedTask
    End Function

    ''' <summary>
    ''' Implements the one-argument interface overload by passing UserMaster False.
    ''' </summary>
    Private Function ILKBaseViewModelCollection_LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext) Implements ILKBaseViewModelCollection.LoadLookupItemsAsync
        Return LoadLookupItemsAsync(Predicate, False)
    End Function

    ''' <summary>
    ''' Both interface members forward to the plural loading methods, with empty-predicate defaults.
    ''' </summary>
    Public Function InitialLoadLookupItemAsync() As Task(Of ServerReplyContext) Implements ILKBaseViewModelCollection.InitialLoadLookupItemAsync
        Return InitialLoadLookupItemsAsync()
    End Function

    Public Function LoadLookupItemAsync() As Task(Of ServerReplyContext) Implements ILKBaseViewModelCollection.LoadLookupItemAsync
        Return LoadLookupItemsAsync("", False)
    End Function

#End Region

    ''' <summary>
    ''' Shows the popup and stops the timer without disposing it, so it fires once per enable; a
    ''' later text change disposes it.
    ''' </summary>
    Private Sub HelpTimerElapsed()
        ShowHelpPopup = True
        HelpTimer.Change(-1, -1)
    End Sub

#End Region

End Class
