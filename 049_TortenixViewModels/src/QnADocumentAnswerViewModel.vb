' A view model for one QnADocumentAnswer record, wrapping a QnADocumentAnswerModel and exposing
' its fields to the user interface together with a label, a visibility flag and a tooltip for each
' field. It can stand alone or be attached to a parent QnADocumentAnswerViewModelCollection, and
' attaching changes several behaviours: it marks the collection modified, supplies the parent
' record card and container, and decides whether lookups are loaded here. GetItem fetches the
' model through QnADocumentAnswerProxy, loads the dependent question collection and refreshes
' every binding. Save passes the model to the same proxy, with user-code hooks before and after.
' The Answer text is not loaded with the record but read later, when it is first needed.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums

Public Class QnADocumentAnswerViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Attached Child View Models"
#End Region

    ''' <summary>
    ''' Backing field for ParentCollection; it stays Nothing for a standalone view model, and
    ''' several members below check for that.
    ''' </summary>
    Dim m_ParentCollection As QnADocumentAnswerViewModelCollection

#Region "Parent Child Properties"

    Public Property ParentCollection() As QnADocumentAnswerViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal value As QnADocumentAnswerViewModelCollection)
            ' The base ParentListCollection is updated only when ChangePropertyValue reports a
            ' change, so assigning the same collection again has no effect.
            If ChangePropertyValue(Of QnADocumentAnswerViewModelCollection)(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection") 
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

#End Region
    '************* Item Model Property ********************
    Shadows Property ItemModel() As QnADocumentAnswerModel
        Get
            ' Gives a typed view of the base ItemModelBase, so every field accessor below reads
            ' and writes the same model instance the base class holds.
            Return MyBase.ItemModelBase
        End Get
        Set(ByVal value As QnADocumentAnswerModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
#Region "Simple Properties"

#Region " QnADocumentAnswer Property"
	<VSEditor("tblQnADocumentAnswer","QnADocumentAnswer")>
    Public Property QnADocumentAnswer() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.QnADocumentAnswer
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' The old value is captured before the change so PropertyModified can be told both
            ' values; the model is also marked modified and the parent collection flagged dirty
            ' when attached, even if the new value equals the old.
            Dim oldValue As Guid = ItemModel.QnADocumentAnswer
            If ChangePropertyValue(Of Guid)(ItemModel.QnADocumentAnswer, value, "QnADocumentAnswer") Then RaisePropertyChanged("QnADocumentAnswer")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified(Of Guid)("QnADocumentAnswer", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Label text comes from a user-defined override if UserGetLabelDsc supplies one; otherwise it
    ''' comes from the shared text table, with the spaced default text as fallback.
    ''' </summary>
    Public ReadOnly Property QnADocumentAnswer_Label() As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("QnADocumentAnswer", _Label) Then
                _Label = EnsembleViewModel.GetTextString("QnADocumentAnswer", "Qn ADocument Answer")
            End If
            Return _Label
        End Get
    End Property
    Public ReadOnly Property QnADocumentAnswer_Visible() As Boolean
        Get
            ' A user-code Hide or Show wins; UseDefault shows this field in every view mode, and
            ' any other result hides it.
            Select Case Me.UserCodeCheckVisibility("QnADocumentAnswer")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QnADocumentAnswer_ToolTip() As String
        Get
            ' An empty user-defined tooltip falls back to the fixed "Enter ..." prompt.
            Dim _ToolTip As String = Me.UserDefinedToolTip("QnADocumentAnswer")
            If _ToolTip = "" Then _ToolTip = "Enter QnADocumentAnswer"
            Return _ToolTip
        End Get
    End Property
#End Region
#Region " QnADocument Property"
	<VSEditor("tblQnADocumentAnswer","QnADocument")>
    Public Property QnADocument() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.QnADocument
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            Dim oldValue As Guid = ItemModel.QnADocument
            If ChangePropertyValue(Of Guid)(ItemModel.QnADocument, value, "QnADocument") Then RaisePropertyChanged("QnADocument")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified(Of Guid)("QnADocument", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property QnADocument_Label() As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("QnADocument", _Label) Then
                _Label = EnsembleViewModel.GetTextString("QnADocument", "Qn ADocument")
            End If
            Return _Label
        End Get
    End Property
    Public ReadOnly Property QnADocument_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QnADocument")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QnADocument_ToolTip() As String
        Get
            Dim _ToolTip As String = Me.UserDefinedToolTip("QnADocument")
            If _ToolTip = "" Then _ToolTip = "Enter QnADocument"
            Return _ToolTip
        End Get
    End Property
#End Region
#Region " Answer Property"
	<VSEditor("tblQnADocumentAnswer","Answer", MaxLength:=10000)>
    Public Property Answer() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Answer Value)" 
            Else
                If ItemModel IsNot Nothing Then
                    ' Lazy load: unless the record was created locally or a read is already done
                    ' or running, the first access starts ReadAnswer, which runs without being
                    ' awaited. This call returns whatever the model holds now, and the loaded text
                    ' arrives later through PropertyChanged.
                    If ItemModel.ObjectState <> ObjectStateEnum.Created AndAlso (Not ItemModel.Answer_Read) AndAlso (Not ItemModel.Answer_Reading) Then
                        ReadAnswer()
                    End If
                    Return ItemModel.Answer
                End If
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored entirely, so the field cannot be cleared to Nothing
            ' through this setter. Answer_Modified records that the text itself changed,
            ' separately from the model-wide modified mark.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.Answer
                If ChangePropertyValue(Of String)(ItemModel.Answer, value, "Answer") Then RaisePropertyChanged("Answer")
                ItemModel.Answer_Modified = True
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of String)("Answer", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Answer_Label() As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Answer", _Label) Then
                _Label = EnsembleViewModel.GetTextString("Answer", "Answer")
            End If
            Return _Label
        End Get
    End Property
    Public ReadOnly Property Answer_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Answer")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty Answer hides the field. Reading Answer here
                            ' can itself start the lazy read, so checking visibility may trigger a
                            ' server call.
                            If Answer = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Answer_ToolTip() As String
        Get
            Dim _ToolTip As String = Me.UserDefinedToolTip("Answer")
            If _ToolTip = "" Then _ToolTip = "Enter Answer"
            Return _ToolTip
        End Get
    End Property
#End Region
#Region " QnADocumentAnswerID Property"
	<VSEditor("tblQnADocumentAnswer","QnADocumentAnswerID")>
    Public Property QnADocumentAnswerID() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.QnADocumentAnswerID
                ' For an Integer, Nothing is 0.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            Dim oldValue As Integer = ItemModel.QnADocumentAnswerID
            If ChangePropertyValue(Of Integer)(ItemModel.QnADocumentAnswerID, value, "QnADocumentAnswerID") Then RaisePropertyChanged("QnADocumentAnswerID")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified(Of Integer)("QnADocumentAnswerID", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property QnADocumentAnswerID_Label() As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("QnADocumentAnswerID", _Label) Then
                _Label = EnsembleViewModel.GetTextString("QnADocumentAnswerID", "Qn ADocument Answer ID")
            End If
            Return _Label
        End Get
    End Property
    Public ReadOnly Property QnADocumentAnswerID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QnADocumentAnswerID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing compares as 0 for an Integer, so a record whose ID is 0 is
                            ' hidden in View mode.
                            If QnADocumentAnswerID = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QnADocumentAnswerID_ToolTip() As String
        Get
            Dim _ToolTip As String = Me.UserDefinedToolTip("QnADocumentAnswerID")
            If _ToolTip = "" Then _ToolTip = "Enter QnADocumentAnswerID"
            Return _ToolTip
        End Get
    End Property
#End Region
#End Region

#Region "Linked Tables"

    ''' <summary>
    ''' Dependent question rows for this answer, created in ViewModelInitialisation and refilled
    ''' from the model by LoadLinkedTables.
    ''' </summary>
    Property QnADocumentQuestionViewModelCollection() As QnADocumentQuestionViewModelCollection

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Order matters here. ParentCollection must be set before ViewModelInitialisation, because the
    ''' child question collection is built from ParentRecordCardViewModel and
    ''' ParentContainerViewModel, which read through ParentCollection.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As QnADocumentAnswerViewModelCollection, Attach As Boolean)
        ' Call the Parent Collection

        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            ' Only an attached view model adds itself to the parent's vmList. A detached one still
            ' keeps the reference to the parent.
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()

    End Sub

    Private Sub ViewModelInitialisation()
        ' The child collection is built with this view model as its owner, and its vmList changes
        ' are routed to LinkedTable_CollectionChanged so edits to questions can reach this item.
        MyBase.SelectedTabIndex = 0
        ItemTypeDsc = "QnADocumentAnswers"
        ' Toolbar menus are built only at run time, never in the designer.
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
        Me.QnADocumentQuestionViewModelCollection = New QnADocumentQuestionViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, Me, True)
        ' Add handlers for linked tables Property Changed
        AddHandler Me.QnADocumentQuestionViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    End Sub
    Protected Overrides Sub LoadLinkedTables()
        ' Replaces the dependent collection's contents with the question models of the current
        ' ItemModel. GetItem calls it right after assigning the model, so ItemModel must already
        ' be set.
        If Me.QnADocumentQuestionViewModelCollection IsNot Nothing Then
            ' Clear all of the dependant collections - and supply the model with the updated item collection 
            Me.QnADocumentQuestionViewModelCollection.LoadDependantList(ItemModel.QnADocumentQuestionModels)
        End If
    End Sub
#End Region

#Region "Parent Child Methods"
    Public Function AddQnADocumentQuestion() As QnADocumentQuestionViewModel
        ' The model creates the new child record first and the collection wraps it in a view
        ' model, so model and view stay paired. This item is then flagged modified.
        Dim NewItemModel As QnADocumentQuestionModel = ItemModel.AddQnADocumentQuestion()
        Dim NewViewModel As QnADocumentQuestionViewModel = QnADocumentQuestionViewModelCollection.Add(NewItemModel)
        Modified = True
        Return NewViewModel
    End Function

#End Region

#Region "Linked Tables"

    Private m_CurrentQnADocumentQuestionViewModel As QnADocumentQuestionViewModel
    ''' <summary>
    ''' Holds the question row currently selected in the UI; PropertyChanged is raised only when the
    ''' selection actually changes.
    ''' </summary>
    Public Property CurrentQnADocumentQuestionViewModel() As QnADocumentQuestionViewModel
        Get
            Return m_CurrentQnADocumentQuestionViewModel
        End Get
        Set(ByVal value As QnADocumentQuestionViewModel)
            If ChangePropertyValue(Of QnADocumentQuestionViewModel)(m_CurrentQnADocumentQuestionViewModel,
                          value, "") Then
                RaisePropertyChanged("CurrentQnADocumentQuestionViewModel")
            End If
        End Set
    End Property


    Public ReadOnly Property FormWidth() As Integer
        Get
            ' A user-stored width greater than zero wins; otherwise the default applies, so a
            ' stored 0 or a negative value gives 800. UserGetFormWidth is called twice.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    Public ReadOnly Property FormHeight() As Integer
        Get
            ' The same rule as FormWidth: any value not greater than zero falls back to a height
            ' of 300.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property
    Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
        Get
            ' A standalone view model has no record card or container, so it yields Nothing rather
            ' than failing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel() As Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region


#Region "Shared Methods"
    ''' <summary>
    ''' Builds a throwaway instance for designers: an empty collection, attached so the view model
    ''' adds itself to that collection's vmList, and a blank model.
    ''' </summary>
    Public Shared ReadOnly Property QnADocumentAnswerViewModel_DesignMode() As QnADocumentAnswerViewModel
        Get
            ' This shared property can be used to provide test / default values for designers
            Dim viewmodel As New QnADocumentAnswerViewModel(New QnADocumentAnswerViewModelCollection(), True)
            Dim model As New QnADocumentAnswerModel
            viewmodel.ItemModelBase = model
            Return viewmodel
        End Get
    End Property
#End Region
#Region " LK Related Properties and Methods"

    ''' <summary>
    ''' Lookup list of QnADocument choices, filled by LoadLookups when the view model is standalone.
    ''' </summary>
    Private m_QnADocumentLK As List(Of LKQnADocumentViewModel)

    Public Property QnADocumentLK() As List(Of LKQnADocumentViewModel)
        Get
            ' The getter throws whenever a parent collection is present, because in that case the
            ' top-level view model is expected to supply lookups. The setter has no such check.
            If Me.ParentCollection IsNot Nothing Then Throw New Exception("You cannot refer to QnADocumentLK When using this model with a parent collection")
            Return m_QnADocumentLK
        End Get
        Set(ByVal value As List(Of LKQnADocumentViewModel))
            ' On a change the setter notifies "QnADocument", the field this lookup list describes.
            If ChangePropertyValue(Of List(Of LKQnADocumentViewModel))(m_QnADocumentLK,
                  value, "") Then
                RaisePropertyChanged("QnADocument")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableQnADocumentLK() As List(Of LKQnADocumentViewModel)
        Get
            ' GetAvailableLK takes priority. Only when it returns Nothing is the local list used,
            ' minus archived entries. For example, three lookups with one archived give two. The
            ' local path reads QnADocumentLK, so it throws when a parent collection is set.
            Dim _props = GetAvailableLK(Of LKQnADocumentViewModel)
            If _props Is Nothing Then
                If Me.QnADocumentLK IsNot Nothing Then
                    Dim currentLKs = From props In Me.QnADocumentLK
                                      Where Not props.Archive = True
                    Return currentLKs.ToList()
                End If
                Return Nothing
            End If
            Return _props.ToList
        End Get
    End Property
#End Region

#Region "Async Methods"
    Public Overrides Sub BeforeGetItem()
        ' GetItem stores its mask argument first and then calls this, so every fetch actually
        ' requests dependants with mask 1, whatever mask the caller passed.
        IncludeDependantsMask = 1
    End Sub

    Private Async Sub ReadAnswer()
        ' Answer_Reading blocks the Answer getter from starting a second read while this one is in
        ' flight. It is cleared at the end whether the read succeeds or fails.
        ItemModel.Answer_Reading = True
        Dim proxy = New QnADocumentAnswerProxy()
        ' The answer text is fetched by the QnADocumentAnswer key, not by ID.
        Dim context = Await proxy.GetQnADocumentAnswerAnswerAsync(QnADocumentAnswer, False)
        If context.Success Then
            ' Answer_Read is set only on success, so after a failure the next access to Answer
            ' tries the read again.
            ItemModel.Answer_Read = True
            ItemModel.Answer = context.ReplyObject
            RaisePropertyChanged("Answer")
            RaisePropertyChanged("Answer_Visible")
            ' The loaded text is reported with the flag False, where the setters pass True.
            Me.PropertyModified(Of String)("Answer", "", False)
        Else
            BaseViewModel.DisplayErrorMessage("Get QnADocumentAnswer Answer", context.ErrorContext, Nothing)
        End If
        ItemModel.Answer_Reading = False
    End Sub


    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID so the overload below, and the not-found message, use it.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired says nothing needs refreshing, a new empty reply context is returned
        ' and no server call is made.
        If Not UpdateRequired() Then Return New ServerReplyContext
        ' Lookups are loaded only when standalone. LoadLookups always returns True, so
        ' LookupsLoaded is True afterwards even if the lookup request failed.
        If Me.ParentCollection Is Nothing Then
            ' Load Lookups
            Me.LookupsLoaded = Await LoadLookups()
        End If
        BeforeGetItem()
        Dim proxy As New QnADocumentAnswerProxy()
        Dim context = Await proxy.GetQnADocumentAnswerAsync(ID, Me.IncludeDependantsMask, False)
        If context.Success Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' message, so callers see Success False.
            If context.Model Is Nothing Then
                context.ResultInformation = ""
                context.Success = False
                context.ErrorContext = New ErrorContext("QnADocumentAnswer with ID " & Me.ID.ToString & " not found", "", "")
                Return context.ToServerReplyContext
            End If
            ' Assigning the model first lets LoadLinkedTables and AfterGetItem work on the fetched
            ' record.
            Me.ItemModel = context.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name is the usual INotifyPropertyChanged signal that every
            ' property changed, so all bindings re-read their values.
            RaisePropertyChanged("")
            ' Reset the modified flag ( New may have been set as the model is within a new collection, so set it again)
            Modified = False
        End If
        Return context.ToServerReplyContext

    End Function
#End Region
#Region "Save Method"
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each stage returns its own reply context and stops the save on failure: the validity
        ' check, user code before the update, the proxy update, then user code after it.
        Dim parentSaveContext As ServerReplyContext = OKToSave()
        If Not parentSaveContext.Success Then Return parentSaveContext
        parentSaveContext = Await BeforeUpdateUserCode()
        If Not parentSaveContext.Success Then Return parentSaveContext
        Dim proxy As New QnADocumentAnswerProxy
        parentSaveContext = Await proxy.UpdateQnADocumentAnswerAsync(Me.ItemModel, False)
        If Not parentSaveContext.Success Then Return parentSaveContext
        parentSaveContext = Await AfterUpdateUserCode()
        If Not parentSaveContext.Success Then Return parentSaveContext
        ' The model update has been successful so reset.
        Modified = False
        Return parentSaveContext
    End Function
#End Region

#Region "Lookup Methods"
    ''' <summary>
    ''' This routine loads all of the lookup data for the user interface components in this form. It is called by the GetItem routine
    ''' and will only run if the ParentCollection is not present.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If the ParentCollection is present, then the top level ViewModel should supply the LookupData instead</remarks>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before the first await, so a second call made while the request is
            ' still running returns at once instead of loading twice.
            Me.LookupsLoaded = True
            Dim proxy = New QnADocumentProxy
            ' ConfigureAwait(False) means the code after this await may run off the caller's
            ' synchronization context, including the property-change notifications below.
            Dim lkContext = Await proxy.QnADocumentLookupAsync("", False).ConfigureAwait(False)
            Dim _items As New List(Of LKQnADocumentViewModel)
            If lkContext.Success Then
                ' Each lookup model is wrapped in its own LKQnADocumentViewModel in server order.
                For Each lkRecord In lkContext.ModelList
                    Dim vm As New LKQnADocumentViewModel()
                    vm.LKQnADocumentModel = lkRecord
                    _items.Add(vm)
                Next
                Me.QnADocumentLK = _items
            Else
                ' A failed lookup leaves an empty list rather than Nothing, so
                ' AvailableQnADocumentLK then yields an empty list.
                Me.QnADocumentLK = New List(Of LKQnADocumentViewModel)
            End If
            ' The notifications tell bindings to re-read the filtered lookup list and the document
            ' display text now that lookup data exists.
            RaisePropertyChanged("AvailableQnADocumentLK")
            RaisePropertyChanged("QnADocument_DisplayName")
            RaisePropertyChanged("QnADocument_DisplayName")
        End If
        ' True is returned whether the lookup was loaded now, had already been loaded, or failed.
        Return True

    End Function

#End Region


End Class
