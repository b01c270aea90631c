' Holds the item view models for activity rates selected by prospectus item and loads them from
' the data proxy. GetItemsAsync fetches rows through ActivityRateProxy, then LoadListAsync wraps
' each row model in an item view model. That item adds itself to VmList through its constructor,
' and its data-load initialisation is awaited. Finally the list is refreshed and the first record
' is made current. Column labels use the same label lookup as the item properties.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ActivityRate_SelectByProspectusItemViewModelCollection

    Inherits ListBaseViewModelCollection(Of Tortenix.Xperios.ViewModels.ActivityRate_SelectByProspectusItemViewModel)

    '''Default constructor. Designed for use in collection composition.
    '''
    Public Sub New()
        MyBase.New()
        Me.IsDependancyViewModel = False
        Me.InitialiseViewModel()
    End Sub


    ''' <summary>
    ''' Builds a collection bound to a root and a parent view model, so items can reach the root
    ''' through RootViewModel; the parameterless constructor sets neither.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        MyBase.New()
        MyBase.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub


    '''Instantiate a new ActivityRate_SelectByProspectusItemViewModel Object
    '''
    Public Function Add(ActivityRate_SelectByProspectusItemModel As Tortenix.Xperios.Models.ActivityRate_SelectByProspectusItemModel) As ActivityRate_SelectByProspectusItemViewModel
        ' Passing Attach True makes the constructor add the item to VmList; the model is assigned
        ' afterwards by the initializer, and unlike LoadListAsync no data-load initialisation is
        ' awaited.
        Dim itm As New Tortenix.Xperios.ViewModels.ActivityRate_SelectByProspectusItemViewModel(Me, True) With {
            .ItemModel = ActivityRate_SelectByProspectusItemModel
        }
        Return itm
    End Function


    '''Get Cofigured Text of "ActivityRate" in Language Selected
    '''
    Public ReadOnly Property ActivityRate_ColLabel() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ActivityRate", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return lbl
        End Get
    End Property


    '''Get Cofigured Text of "ActivityRateDsc" in Language Selected
    '''
    Public ReadOnly Property ActivityRateDsc_ColLabel() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ActivityRateDsc", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return lbl
        End Get
    End Property


    '''ActivityRate_SelectByProspectusItem_Select returns a list of rows
    Public Async Function GetItemsAsync(ProspectusItem As System.Guid, Optional ClearList As Boolean = False) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.ActivityRate_SelectByProspectusItemModel))
        ' UseMaster is passed through to the proxy. The reply is returned so callers can inspect
        ' Success even though the list has already been updated.
        Dim ser As New Tortenix.Xperios.DataProxy.ActivityRateProxy(Me.UseMaster, False)
        Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.ActivityRate_SelectByProspectusItemModel) = Await ser.SelectByProspectusItemAsync(ProspectusItem).ConfigureAwait(False)
        ' ConfigureAwait(False) lets the load, and the property change notifications it raises,
        ' continue without returning to the caller's synchronization context.
        Await Me.LoadListAsync(ServerReply, ClearList).ConfigureAwait(False)
        Return ServerReply
    End Function


    '''VM List Collection
    '''List Collection Type
    Private Async Function LoadListAsync(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.ActivityRate_SelectByProspectusItemModel), ClearList As Boolean) As Task
        If ServerReply.Success Then
            ' ClearList False, the default, appends the new rows to any already loaded, so two
            ' calls without clearing hold both result sets.
            If ClearList = True Then
                Me.VmList.Clear()
            Else
            End If
            For Each loc As Tortenix.Xperios.Models.ActivityRate_SelectByProspectusItemModel In ServerReply.ModelList
                Dim vm As New ActivityRate_SelectByProspectusItemViewModel(Me, True) With {
            .ItemModel = loc
        }
                ' Items are initialised one at a time, in reply order.
                Await vm.InitialiseDataloadAsync().ConfigureAwait(False)
            Next
            Me.RaisePropertyChanged("VmList")
        Else
        End If
        ' Runs even when the reply failed, so the current record is reset to the first existing
        ' item while the list itself is left unchanged.
        Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.SetCurrentToFirst)
    End Function

End Class
