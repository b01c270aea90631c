' Holds ConsultationEventSessionViewModel items for one screen and loads them through
' ConsultationEventSessionProxy, either as light lookup rows or as full models, then saves their
' changes back in one staged pass. Items are built with this collection passed as their owner;
' none of the loaders calls Add itself. IsDependancyViewModel sets where teacher lookups come
' from. When it is True they are read from ParentViewModel by name and LoadLookupsAsync makes no
' server call. When it is False the collection loads them itself. UpdateListAsync needs the items'
' change-tracking flags intact until its last loop, which is where it accepts changes and drops
' deleted rows.
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.ChangeTracking
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Enums
Imports Tortenix.Xperios.Interfaces
Imports Tortenix.Xperios.Models

Public Class ConsultationEventSessionViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventSessionViewModel)

#Region " Constructors "

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a collection built without the third argument
    ''' takes its teacher lookups from the parent. InitialiseViewModel runs only after the root,
    ''' parent and flags are assigned.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#End Region

#Region " Common Properties "

#Region " Labels "

    ''' <summary>
    ''' Each _ColLabel getter first asks UserGetLabelDsc for a user label under the key. Only when
    ''' that returns False does it fall back to the language string, with the English text as the
    ''' default. For example, with no user label for "FromDate", the FromDate label comes from
    ''' GetLanguageString("FromDate", "From Date").
    ''' </summary>
    Public ReadOnly Property ConsultationEvent_ColLabel As String
        Get
            Dim strValue As String = ""

            If UserGetLabelDsc("ConsultationEvent", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ConsultationEventSession_ColLabel As String
        Get
            Dim strValue As String = ""

            If UserGetLabelDsc("ConsultationEventSession", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property FromDate_ColLabel As String
        Get
            Dim strValue As String = ""

            If UserGetLabelDsc("FromDate", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property LastNotification_ColLabel As String
        Get
            Dim strValue As String = ""

            If UserGetLabelDsc("LastNotification", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("LastNotification", "Last Notification")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim strValue As String = ""

            If UserGetLabelDsc("TeacherID", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ToDate_ColLabel As String
        Get
            Dim strValue As String = ""

            If UserGetLabelDsc("ToDate", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return strValue
        End Get
    End Property

#End Region

#End Region

#Region " Methods "

    ''' <summary>
    ''' Adds at most one to RootViewModel.UpdateStages, however many items changed. Three modified
    ''' items and one deleted item still add 1, while no changes or no root add nothing. Items whose
    ''' ItemModelBase is Nothing are not counted.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            If (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Backing store read only in standalone mode. In dependency mode the setter still writes here,
    ''' but the getter returns the parent's "TeacherLK" instead.
    ''' </summary>
    Dim m_TeacherLK As List(Of LKTeacherViewModel)
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
            Else
                Return m_TeacherLK
            End If
        End Get
        Set(value As List(Of LKTeacherViewModel))
            m_TeacherLK = value
        End Set
    End Property

    ''' <summary>
    ''' In standalone mode this is recomputed on every read by passing TeacherLK through
    ''' FilterLookup under the "Teacher" key. LoadLookupsAsync raises a change for it once TeacherLK
    ''' has been replaced.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")
            Else
                Return FilterLookup("Teacher", TeacherLK)
            End If
        End Get
    End Property

#End Region

#Region " Load Methods "

    ''' <summary>
    ''' Builds a single item from the lightweight lookup model wrapped in an
    ''' LKConsultationEventSessionViewModel, with no full ItemModel, and makes it the current list
    ''' item. VmList is not cleared first. On a server failure the reply carries the error and no
    ''' ReplyObject.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ConsultationEventSessionViewModel))
        Dim objReply As New ServerObjectReplyContext(Of ConsultationEventSessionViewModel)
        Using svrProxy As New ConsultationEventSessionProxy(UseMaster)
            Dim objModelreply = Await svrProxy.ConsultationEventSessionLookupItemAsync(ID)

            If objModelreply.Success = False Then
                objReply.SetError(objModelreply.ErrorContext)
                Return objReply
                Exit Function
            End If

            Dim objConsultationEventSession As New ConsultationEventSessionViewModel(Me, True, Nothing, LKViewModel:=New LKConsultationEventSessionViewModel With {.LKConsultationEventSessionModel = objModelreply.Model})
            Await objConsultationEventSession.InitialiseDataloadAsync()
            objReply.ReplyObject = objConsultationEventSession
            Await SetCurrentListItemAsync(objConsultationEventSession)
        End Using
        Return objReply
    End Function

    ''' <summary>
    ''' The predicate is passed to the server as given, and its default is an empty string. With
    ''' ClearList False the returned rows are appended as they arrive, with no check against
    ''' sessions already in VmList. On failure the list stays as cleared and RefreshCollectionList
    ''' is not called.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using svrProxy As New ConsultationEventSessionProxy(UseMaster)
            Dim objReply = Await svrProxy.ConsultationEventSessionLookupAsync(Predicate)
            If objReply.Success = False Then
                Return objReply.ToServerReplyContext()
                Exit Function
            End If
            For Each objModel In objReply.ModelList
                Dim objConsultationEventSession As New ConsultationEventSessionViewModel(Me, True, Nothing, LKViewModel:=New LKConsultationEventSessionViewModel With {.LKConsultationEventSessionModel = objModel})
                Await objConsultationEventSession.InitialiseDataloadAsync()
            Next
        End Using
        RefreshCollectionList(SetCurrentRecordEnum.False)
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' With ClearList False, sessions whose ConsultationEventSession key is already in VmList are
    ''' skipped. If the list holds A and the server returns A and B, only B is added. Unlike
    ''' GetLookupListAsync, no RefreshCollectionList call or property change follows the load.
    ''' </summary>
    Public Async Function GetLookupByConsultationEventAsync(ConsultationEvent As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using svrProxy As New ConsultationEventSessionProxy(UseMaster)
            Dim objReply = Await svrProxy.ConsultationEventSessionLookupByConsultationEventAsync(ConsultationEvent)
            If objReply.Success = False Then
                Return objReply.ToServerReplyContext()
                Exit Function
            End If
            For Each objModel In objReply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(x) x.ConsultationEventSession = objModel.ConsultationEventSession) = True Then
                    Continue For
                End If
                Dim objConsultationEventSession As New ConsultationEventSessionViewModel(Me, True, Nothing, LKViewModel:=New LKConsultationEventSessionViewModel With {.LKConsultationEventSessionModel = objModel})
                Await objConsultationEventSession.InitialiseDataloadAsync()
            Next
            Return New ServerReplyContext
            Exit Function
        End Using
    End Function

    ''' <summary>
    ''' Same flow as GetLookupByConsultationEventAsync, filtered on the teacher key and with the
    ''' same duplicate skip when appending.
    ''' </summary>
    Public Async Function GetLookupByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using svrProxy As New ConsultationEventSessionProxy(UseMaster)
            Dim objReply = Await svrProxy.ConsultationEventSessionLookupByTeacherIDAsync(TeacherID)
            If objReply.Success = False Then
                Return objReply.ToServerReplyContext()
                Exit Function
            End If
            For Each objModel In objReply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(x) x.ConsultationEventSession = objModel.ConsultationEventSession) = True Then
                    Continue For
                End If
                Dim objConsultationEventSession As New ConsultationEventSessionViewModel(Me, True, Nothing, LKViewModel:=New LKConsultationEventSessionViewModel With {.LKConsultationEventSessionModel = objModel})
                Await objConsultationEventSession.InitialiseDataloadAsync()
            Next
            Return New ServerReplyContext
            Exit Function
        End Using
    End Function

    ''' <summary>
    ''' If the call fails or returns no model, the server reply is returned and VmList is left
    ''' untouched. Otherwise the list is replaced by the one full item. Lookups are then loaded in
    ''' standalone mode, and the list notifications are raised last.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim svrProxy As New ConsultationEventSessionProxy(UseMaster)
        Dim objReply = Await svrProxy.GetConsultationEventSessionModelAsync(ID)
        If objReply.Success = False OrElse objReply.Model Is Nothing Then
            Return objReply
            Exit Function
        End If

        VmList.Clear()
        Dim objConsultationEventSession As New ConsultationEventSessionViewModel(Me, True, ItemModel:=objReply.Model)
        Await objConsultationEventSession.InitialiseDataloadAsync()

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")
        Return objReply
    End Function

    ''' <summary>
    ''' Paging: Offset 0 replaces the list and later offsets append. For example, Offset 0 with Take
    ''' 50 loads the first page fresh, then Offset 50 with Take 50 adds the next 50 rows. If the
    ''' server fails, LoadListAsync does nothing, so the rows already shown stay.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Using svrProxy As New ConsultationEventSessionProxy(UseMaster)
            Dim objReply = Await svrProxy.GetConsultationEventSessionModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            Await LoadListAsync(objReply, Offset = 0)
            Return objReply.ToServerReplyContext
            Exit Function
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, so repeated calls add to the list. LoadListAsync does no
    ''' duplicate check. Lookups are requested even when the server reply failed.
    ''' </summary>
    Public Async Function GetItemsByConsultationEventAsync(ConsultationEvent As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventSessionModel))
        Dim objServerReply As ServerModelListReplyContext(Of ConsultationEventSessionModel)
        Dim svrProxy As New ConsultationEventSessionProxy(UseMaster)
        objServerReply = Await svrProxy.GetConsultationEventSessionModelListByConsultationEventAsync(ConsultationEvent)
        Await LoadListAsync(objServerReply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return objServerReply

    End Function

    ''' <summary>
    ''' Same as GetItemsByConsultationEventAsync, filtered on the teacher key.
    ''' </summary>
    Public Async Function GetItemsByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventSessionModel))
        Dim objReply As ServerModelListReplyContext(Of ConsultationEventSessionModel)
        Dim svrProxy As New ConsultationEventSessionProxy(UseMaster)
        objReply = Await svrProxy.GetConsultationEventSessionModelListByTeacherIDAsync(TeacherID)
        Await LoadListAsync(objReply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return objReply

    End Function
    ''' <summary>
    ''' Shared by the full-model loaders. A failed reply leaves VmList exactly as it was, including
    ''' not clearing it. Change notifications are raised once, after every item has been
    ''' initialised.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ConsultationEventSessionModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If
            For Each objModel In ServerReply.ModelList
                Dim objConsultationEventSession As New ConsultationEventSessionViewModel(Me, True, ItemModel:=objModel)
                Await objConsultationEventSession.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Merges by ConsultationEventSession key. An existing item gets the new ItemModel, and an
    ''' unknown key gets a new item. Each item is then re-initialised and its linked tables loaded.
    ''' Items not in ItemList are left in VmList.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of ConsultationEventSessionModel)) As Task
        For Each objModel In ItemList
            Dim objConsultationEventSession = (From x In VmList Where x.ConsultationEventSession = objModel.ConsultationEventSession).FirstOrDefault
            If objConsultationEventSession Is Nothing Then
                objConsultationEventSession = New ConsultationEventSessionViewModel(Me, True, ItemModel:=objModel)
            Else
                objConsultationEventSession.ItemModel = objModel
            End If
            Await objConsultationEventSession.InitialiseDataloadAsync()
            Await objConsultationEventSession.GetLinkedTablesAsync
        Next
    End Function

#End Region

#Region " Update Methods "

    ''' <summary>
    ''' Runs in stages, and any failing stage returns its reply at once. Later stages then never run
    ''' and no changes are accepted, so the items keep their pending state and a retry sends them
    ''' again.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AutoDetect) As Task(Of ServerReplyContext)
        Dim objReply As New ServerReplyContext
        Dim svrProxy As New ConsultationEventSessionProxy(UseMaster)
        Dim lstUpdateList As New List(Of ConsultationEventSessionModel)
        Dim lstIDList As New List(Of Guid)

        ' BeforeUpdateProcessUserCodeAsync runs on every item, changed or not.
        For Each objConsultationEventSession In VmList
            objReply = Await objConsultationEventSession.BeforeUpdateProcessUserCodeAsync
            If objReply.Success = False Then
                Return objReply
                Exit Function
            End If
        Next

        ' An item with a Nothing ItemModelBase yields Nothing here, which does not equal True, so
        ' it is skipped in this and the later filters.
        For Each objConsultationEventSession In VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction) = True)
            objReply = Await objConsultationEventSession.BeforeUpdateUserCodeAsync
            If objReply.Success = False Then
                Return objReply
                Exit Function
            End If
        Next

        ' All changed models go to the server in one batch call. When nothing needs updating, this
        ' whole block is skipped and only the process hooks and change acceptance follow.
        Dim lstModels = (From x In VmList Where x.ItemModelBase?.IsUpdateRequired(ObjectStateAction) = True Select x.ItemModel).ToList

        If lstModels.Count > 0 Then
            objReply = Await svrProxy.UpdateConsultationEventSessionModelListAsync(lstModels)
            If objReply.Success = False Then
                Return objReply
                Exit Function
            End If

            If objReply.Success Then
                ' Saved added or modified rows have their lookup row fetched again so the lookup
                ' view model shows the stored values. A failed fetch is passed over without
                ' stopping the update.
                For Each objConsultationEventSession In VmList.Where(Function(x) x.ItemModelBase?.WasAddedOrModified = True)
                    Dim svrReply = Await svrProxy.ConsultationEventSessionLookupItemAsync(objConsultationEventSession.ConsultationEventSession)
                    If svrReply.Success AndAlso objConsultationEventSession.LKConsultationEventSessionViewModel IsNot Nothing AndAlso svrReply.Model IsNot Nothing Then
                        objConsultationEventSession.LKConsultationEventSessionViewModel.LKConsultationEventSessionModel = svrReply.Model
                    End If
                Next
            Else
                Return objReply
                Exit Function
            End If

            ' Only items whose lookup view model has ModifyProperties set enter the sync lists.
            ' Changes have not been accepted yet, so IsAddedOrModified and IsDeleted still
            ' describe what was just saved. Added or modified rows are sent as a new model copying
            ' six fields, while deleted rows are sent by key.
            For Each objConsultationEventSession In VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction) = True)
                If objConsultationEventSession.LKConsultationEventSessionViewModel IsNot Nothing AndAlso objConsultationEventSession.LKConsultationEventSessionViewModel.ModifyProperties Then
                    If objConsultationEventSession.ItemModel.IsAddedOrModified Then
                        Dim objModel As New ConsultationEventSessionModel
                        objModel.ConsultationEventSession = objConsultationEventSession.ConsultationEventSession
                        objModel.ConsultationEvent = objConsultationEventSession.ConsultationEvent
                        objModel.TeacherID = objConsultationEventSession.TeacherID
                        objModel.FromDate = objConsultationEventSession.FromDate
                        objModel.ToDate = objConsultationEventSession.ToDate
                        objModel.LastNotification = objConsultationEventSession.LastNotification
                        lstUpdateList.Add(objModel)
                    ElseIf objConsultationEventSession.ItemModelBase.IsDeleted Then
                        lstIDList.Add(objConsultationEventSession.ConsultationEventSession)
                    End If
                End If
            Next

            ' The sync calls are made only for non-empty lists, each with True as the first
            ' argument.
            If lstUpdateList.Count > 0 Then
                objReply = Await svrProxy.UpdateConsultationEventSessionListToSyncAsync(True, lstUpdateList)
                If objReply.Success = False Then
                    Return objReply
                    Exit Function
                End If
            End If

            If lstIDList.Count > 0 Then
                objReply = Await svrProxy.DeleteConsultationEventSessionListToSyncAsync(True, lstIDList)
                If objReply.Success = False Then
                    Return objReply
                    Exit Function
                End If
            End If

            ' After-update hooks run only on items flagged as added, modified or deleted.
            For Each objConsultationEventSession In VmList.Where(Function(x) x.ItemModelBase?.WasAddedOrModifiedOrDeleted = True)
                objReply = Await objConsultationEventSession.AfterUpdateUserCodeAsync
                If objReply.Success = False Then
                    Return objReply
                    Exit Function
                End If
            Next

            ' UpdateProgress rises by one per collection, and only when a batch was sent.
            If RootViewModel IsNot Nothing Then
                RootViewModel.UpdateProgress += 1
            End If
        End If

        ' AfterUpdateProcessUserCodeAsync runs on every item. If it fails, that one item's
        ' Modified is set False before returning, and no changes are accepted.
        For Each objConsultationEventSession In VmList
            objReply = Await objConsultationEventSession.AfterUpdateProcessUserCodeAsync
            If objReply.Success = False Then
                objConsultationEventSession.Modified = False
                Return objReply
                Exit Function
            End If
        Next

        ' ToList takes a snapshot so that removing from VmList inside the loop does not change the
        ' sequence being walked. Items still marked Deleted after AcceptAllChanges are removed.
        ' The reply returned is the last one assigned, which is a new ServerReplyContext when
        ' VmList is empty.
        For Each objConsultationEventSession In VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction) = True).ToList
            objConsultationEventSession.ItemModel.AcceptAllChanges()
            If objConsultationEventSession.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(objConsultationEventSession)
            End If
        Next

        Return objReply
    End Function
#End Region

#Region " Lookups "

    ''' <summary>
    ''' LookupsLoaded makes this run once. In dependency mode it only sets the flag. A failed
    ''' teacher lookup leaves TeacherLK as an empty list rather than Nothing, so FilterLookup always
    ''' receives a list. The function returns True even after a server failure, so callers storing
    ''' the result mark lookups as loaded. The two change notifications let bound teacher displays
    ''' refresh.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LookupsLoaded = False Then
            If IsDependancyViewModel = False Then
                Dim svrProxy As New TeacherProxy(UseMaster)
                Dim svrReply = Await svrProxy.TeacherLookupAsync
                Dim lstLKTeacher As New List(Of LKTeacherViewModel)
                If svrReply.Success Then
                    For Each objModel In svrReply.ModelList
                        lstLKTeacher.Add(New LKTeacherViewModel With {.LKTeacherModel = objModel})
                    Next
                    TeacherLK = lstLKTeacher
                Else
                    TeacherLK = New List(Of LKTeacherViewModel)
                End If
                RaisePropertyChanged("AvailableTeacherLK")
                RaisePropertyChanged("TeacherID_DisplayName")
            End If
            LookupsLoaded = True
        End If
        Return True
    End Function

#End Region

End Class
