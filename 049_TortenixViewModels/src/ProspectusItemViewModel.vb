' Builds a prospectus item view model, optionally registers it in its parent collection's list,
' and loads the three lookup lists that an item without a parent collection needs: prospectuses,
' forms and teachers. Each list is fetched in turn through its proxy. The results are wrapped in
' lookup view models and assigned. Change notifications then follow for the properties derived
' from that list, so display names resolve against the new entries.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ServerProxy
Imports Tortenix.DataProxy
Imports Tortenix.Models
imports zendevio.ViewModels

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Public Constructor"
    ''' <summary>
    ''' ParentCollection is set first because the Add below reaches vmList through it, and its
    ''' setter also copies the collection into the base class. A detached item keeps the reference
    ''' but is not listed, and its setters then flag only the item itself.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ProspectusItemViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

#End Region

#Region "ViewModelInitialisation"
    Private Sub ViewModelInitialisation()
        Me.SelectedTabIndex = 0
        ItemTypeDsc = "ProspectusItems"
        ' In design mode the menu toolbar is not defined.
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
    End Sub

#End Region

#Region "Properties"
#Region "Parent Definitions"
    ''' <summary>
    ''' The flag is set before the first await, so a second call made while the first is still
    ''' loading returns True at once, possibly before the lists are filled. The method always ends
    ''' with True, and GetItem stores that result in LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded Then Return True
        LookupsLoaded = True


        Dim msg As ServerLKModelListReplyContext(Of LKProspectusModel)
        Dim prosProxy = New ProspectusProxy
        ' ConfigureAwait(False) lets everything after this await, including the notifications, run
        ' on whichever thread completes the call. All three lookups pass an empty string and False
        ' alike.
        msg = Await prosProxy.ProspectusLookupAsync("", False).ConfigureAwait(False)
        Dim a = New List(Of LKProspectusViewModel)
        If msg.Success Then
            For Each Item As LKProspectusModel In msg.ModelList
                Dim vm = New LKProspectusViewModel
                vm.LKProspectusModel = Item
                a.Add(vm)
            Next
            ProspectusLK = a
        Else
            ' A failed lookup leaves an empty list rather than Nothing, so the Available lists can
            ' still filter it.
            ProspectusLK = New List(Of LKProspectusViewModel)
        End If
        ' These names depend on the prospectus list just assigned and are re-read by bindings
        ' after the notification.
        RaisePropertyChanged(NameOf(AvailableProspectusLK))
        RaisePropertyChanged("Prospectus_DisplayName")
        RaisePropertyChanged("Prospectus_DisplayName")
        Dim msg2 As ServerLKModelListReplyContext(Of LKTortenixFormModel)
        Dim formProxy = New TortenixFormProxy
        msg2 = Await formProxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)
        Dim b = New List(Of LKTortenixFormViewModel)
        If msg2.Success Then
            For Each Item As LKTortenixFormModel In msg2.ModelList
                Dim vm = New LKTortenixFormViewModel
                vm.LKTortenixFormModel = Item
                b.Add(vm)
            Next
            TortenixFormLK = b
        Else
            TortenixFormLK = New List(Of LKTortenixFormViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableTortenixFormLK))
        RaisePropertyChanged("TortenixForm_DisplayName")
        RaisePropertyChanged(NameOf(AdditionalInformationForm_DisplayName))
        RaisePropertyChanged(NameOf(InstrumentInformationForm_DisplayName))
        Dim msg3 As ServerLKModelListReplyContext(Of LKTeacherModel)
        Dim teacherProxy = New TeacherProxy
        msg3 = Await teacherProxy.TeacherLookupAsync("", False).ConfigureAwait(False)
        Dim c = New List(Of LKTeacherViewModel)
        If msg3.Success Then
            For Each Item As LKTeacherModel In msg3.ModelList
                Dim vm = New LKTeacherViewModel
                vm.LKTeacherModel = Item
                c.Add(vm)
            Next
            TeacherLK = c
        Else
            TeacherLK = New List(Of LKTeacherViewModel)
        End If
        RaisePropertyChanged(NameOf(AvailableTeacherLK))
        RaisePropertyChanged("Teacher_DisplayName")
        RaisePropertyChanged(NameOf(TeacherID_DisplayName))
        Return True
    End Function

#End Region

#Region "Get Item List for Lookups"
#End Region


#End Region

End Class
