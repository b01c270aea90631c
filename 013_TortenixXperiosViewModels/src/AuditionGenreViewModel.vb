' Presents one record that links an audition to a genre as three Guid keys (Audition,
' AuditionGenre and Genre). Each key is read from the loaded AuditionGenreModel, or from the
' LKAuditionGenreViewModel when no model is loaded. Writes go to the model and raise change
' notifications and modified flags, which reach the parent collection when the item is attached.
' Each value has label, visibility and tooltip companions that try user-code hooks first and then
' language strings. GetItemAsync fetches the record by its AuditionGenre key through
' AuditionGenreProxy. SaveDataAsync runs the before-update hook, the proxy update and the
' after-update hook in that order, then pushes a sync add, modify or delete through
' UpdateLKDataAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionGenreViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Raw Model Properties"
    ' ------------------------ Raw Model Properties ------------------------ 
    Public Overloads ReadOnly Property ParentCollection As AuditionGenreViewModelCollection
        Get
            ' The constructor stores its AuditionGenreViewModelCollection argument in
            ' ParentListCollection, so this cast recovers that type. A Nothing collection comes
            ' back as Nothing.
            Return CType(Me.ParentListCollection, AuditionGenreViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Nothing here means the record is not loaded. The key getters then fall back to the LK view
    ''' model, and the key setters ignore assignments.
    ''' </summary>
    Public Overloads Property ItemModel As AuditionGenreModel
        Get
            ' The constructor accepts any IBaseModel, so a model of another type stored in
            ' ItemModelBase makes this CType throw InvalidCastException on first read.
            Return CType(Me.ItemModelBase, AuditionGenreModel)
        End Get
        Set(ByVal value As AuditionGenreModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblAuditionGenre", "Audition")>
    Public Property Audition As System.Guid
        Get
            ' Sources are tried in a fixed order: a design-mode constant, the loaded ItemModel,
            ' the LK view model's "Audition" value, and finally the Guid default when neither
            ' object exists.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.Audition
            If Me.LKAuditionGenreViewModel IsNot Nothing Then
                Return Me.LKAuditionGenreViewModel.GetValue(Of Guid)("Audition")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            ' Without a loaded ItemModel the assignment is dropped silently, and no flags or
            ' notifications are raised.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the pre-change value.
                Dim OldValue As Guid = Me.ItemModel.Audition
                ' Notifications fire only when ChangePropertyValue reports a change.
                ' Audition_AuditionLK is raised as well, so bindings that depend on this key
                ' re-read.
                If Me.ChangePropertyValue(Me.ItemModel.Audition, value, "Audition") Then
                    Me.RaisePropertyChanged("Audition")
                    Me.RaisePropertyChanged("Audition_AuditionLK")
                End If
                ' These steps run whether or not the value differed, so assigning the same Guid
                ' still marks the model and the view model as modified.
                Me.ItemModel.MarkAsModified()
                ' Only an attached item, one added to the collection's VmList in the constructor,
                ' flags its parent collection.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Audition", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc fills LabelDsc and returns True when user code supplies a label.
            ' Otherwise the language string keyed "Audition" is used, with "Audition" as its
            ' default text.
            If Not Me.UserGetLabelDsc("Audition", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Audition_Visible As Boolean
        Get
            ' Hide returns Nothing, which is False for a Boolean. Show returns True. Notspecified
            ' returns True in every ViewMode, because the inner Select has only Case Else. Any
            ' other enum value reaches the final Return False.
            Select Case Me.UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Audition_ToolTip As String
        Get
            ' VB string equality treats Nothing and "" alike, so a hook that returns either one
            ' falls back to the language string.
            Dim ToolTip As String = Me.UserDefinedToolTip("Audition")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Audition_ToolTip", "Enter Audition")
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblAuditionGenre", "AuditionGenre")>
    Public Property AuditionGenre As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' AuditionGenre is the record's own key. The LK fallback reads "ID" rather than
            ' "AuditionGenre", and the parameterless GetItemAsync passes this value as the ID to
            ' fetch.
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.AuditionGenre
            If Me.LKAuditionGenreViewModel IsNot Nothing Then
                Return Me.LKAuditionGenreViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Guid = Me.ItemModel.AuditionGenre
                ' Unlike Audition and Genre, this key raises no companion notification.
                If Me.ChangePropertyValue(Me.ItemModel.AuditionGenre, value, "AuditionGenre") Then
                    Me.RaisePropertyChanged("AuditionGenre")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("AuditionGenre", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionGenre_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AuditionGenre", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AuditionGenre", "Audition Genre")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionGenre_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionGenre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AuditionGenre_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("AuditionGenre")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AuditionGenre_ToolTip", "Enter Audition Genre")
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblAuditionGenre", "Genre")>
    Public Property Genre As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.Genre
            If Me.LKAuditionGenreViewModel IsNot Nothing Then
                Return Me.LKAuditionGenreViewModel.GetValue(Of Guid)("Genre")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.Genre
                If Me.ChangePropertyValue(Me.ItemModel.Genre, value, "Genre") Then
                    ' Genre_GenreLK is raised alongside Genre, so bindings on the chosen lookup
                    ' entry also refresh.
                    Me.RaisePropertyChanged("Genre")
                    Me.RaisePropertyChanged("Genre_GenreLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Genre", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Genre_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Genre", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Genre", "Genre")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Genre_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Genre_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("Genre")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Genre_ToolTip", "Enter Genre")
            Return ToolTip
        End Get
    End Property

#End Region

#Region "Parent Links"

    ' ------------------------ Parent Links ------------------------ 

#End Region

#Region "Child Links"

#End Region

#Region "Lookup Links"

    ' ------------------------ Lookup Links ------------------------ 

    Public ReadOnly Property LKAuditionGenreViewModel As LKAuditionGenreViewModel
        Get
            ' LKViewModel comes from the constructor argument or from InitLookupViewModel. The
            ' cast yields Nothing when neither has set it.
            Return CType(Me.LKViewModel, LKAuditionGenreViewModel)
        End Get
    End Property
#End Region

#Region "Root Links"

    ' ------------------------ Root Link ------------------------ 
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' The root is reached through the parent collection. A standalone item with no
            ' collection has no root.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "Construction"
    ' ------------------------ Construction ---------------------------- 
    Public Sub New(ByVal ParentCollection As AuditionGenreViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        ' All fields are assigned before InitialiseViewModel runs, so initialisation sees the
        ' parent, model, LK view model and flags. ParentCollection?.ParentViewModel tolerates a
        ' Nothing collection, but Attach=True needs a real collection because VmList.Add
        ' dereferences it.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "AuditionGenres"
        Me.InitialiseViewModel()
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Replaces LKViewModel with a new LKAuditionGenreViewModel wrapping an empty
        ' LKAuditionGenreModel, discarding any LK view model passed to the constructor.
        Me.LKViewModel = New LKAuditionGenreViewModel() With {.LKAuditionGenreModel = New LKAuditionGenreModel}
    End Sub
#End Region

#Region "Lookups"
    ' ------------------------ Lookup Methods ------------------------ 

#Region "Genre"

    ''' <summary>
    ''' m_GenreLK holds the Genre lookup list used only when this item has no ParentCollection.
    ''' </summary>
    Private m_GenreLK As List(Of LKGenreViewModel)
    Private m_Genre_GenreLK As LKGenreViewModel

    Public Property GenreLK As List(Of LKGenreViewModel)
        Get
            ' With a parent, every row shares the collection's single Genre list. The setter
            ' writes only m_GenreLK, so while a ParentCollection exists the getter keeps returning
            ' the collection's list.
            If Me.ParentCollection IsNot Nothing Then 'ParentCollection IsNot nothing then get from Parent
                Return Me.ParentCollection.GenreLK
            Else
                Return Me.m_GenreLK
            End If
        End Get
        Set(value As List(Of LKGenreViewModel))
            ' A new list raises "Genre" so that controls bound to the Genre key re-read their
            ' choices.
            If Me.ChangePropertyValue(Me.m_GenreLK, value, "") Then
                Me.RaisePropertyChanged("Genre")
            End If
        End Set

    End Property

    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            ' A list assigned by a parent view model wins and is copied with ToList. Next comes
            ' GenreLK filtered by FilterLookup under "Genre". Before lookups load, both are
            ' Nothing and so is the result.
            Dim tmp = Me.GetAvailableLK(Of LKGenreViewModel)() 'Check for an Available LK Assigned from a parent view model
            If tmp IsNot Nothing Then Return tmp.ToList
            If Me.GenreLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKGenreViewModel)("Genre", Me.GenreLK)
            End If
            Return Nothing
        End Get
    End Property

    <VSEditor("tblGenre", "GenreDsc", MaxLength:=30)>
    Public ReadOnly Property Genre_GenreDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GenreDsc Value)"
            ' The null-conditional gives Nothing when no lookup entry is selected, rather than
            ' throwing.
            Return Me.Genre_GenreLK?.GenreDsc
        End Get
    End Property

    Public ReadOnly Property Genre_GenreDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Genre_GenreDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("GenreDsc", "Genre")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Genre_GenreDsc_Visible As Boolean
        Get
            ' Here Notspecified depends on the view mode. In Browse, the description is hidden
            ' when it is Nothing or "". For example, with no genre chosen, Genre_GenreDsc is
            ' Nothing, Nothing = "" is True, and the method returns Nothing, which is False.
            Select Case Me.UserCodeCheckVisibility("Genre_GenreDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Browse
                            If Me.Genre_GenreDsc = "" Then Return Nothing
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblGenre", "Position")>
    Public ReadOnly Property Genre_Position As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Position on a Nothing entry gives a nullable Integer with no value, and If turns
            ' that into 0.
            Return If(Me.Genre_GenreLK?.Position, 0)
        End Get
    End Property

    Public ReadOnly Property Genre_Position_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Genre_Position", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Genre_Position_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Genre_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Browse
                            ' Comparing an Integer with Nothing compares it with 0. In Browse, the
                            ' position is hidden both when no genre is selected and when the real
                            ' position is 0.
                            If Me.Genre_Position = Nothing Then Return Nothing
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only the label and visibility are defined for Genre_Archive. No value property for it
    ''' appears alongside them.
    ''' </summary>
    Public ReadOnly Property Genre_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Genre_Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Genre_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Genre_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
            End Select
            Return False
        End Get
    End Property


#End Region
#End Region

#Region "Item Methods"

    ''' <summary>
    ''' Caption text for the list of audition genres, taken from the language table with English
    ''' default text.
    ''' </summary>
    Public ReadOnly Property AuditionGenres_label As String
        Get
            Return XperiosLanguage.GetLanguageString("AuditionGenres_Label", "Audition Genre(s)")
        End Get
    End Property
    Public ReadOnly Property AvaliableGenre_label As String
        Get
            Return XperiosLanguage.GetLanguageString("AvailableGenre_Label", "Avaliable Genre")
        End Get
    End Property

#End Region

#Region "Item Methods"
    ' ------------------------ Item Methods ---------------------------- 

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' An already loaded model short-circuits with a fresh ServerReplyContext and makes no
        ' server call.
        If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await Me.GetItemAsync()
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' When ItemModel is Nothing, the AuditionGenre key comes from the LK view model's "ID"
        ' value, so the LK data must be set before calling this.
        Return Await Me.GetItemAsync(Me.AuditionGenre, IncludeDependantsMask)
    End Function


    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored on the instance first. When UpdateRequiredAsync returns False, a
        ' fresh reply is returned without fetching anything.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not Await Me.UpdateRequiredAsync Then Return New ServerReplyContext

        'Ensure LK Data is loaded
        If Me.ParentCollection Is Nothing Then
            ' Only a standalone item loads its own lookups. Attached items use the parent
            ' collection's GenreLK.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        'Get the Item
        Me.BeforeGetItem()
        ' A failed proxy reply is returned as is. A successful reply with no model is turned into
        ' a failure next.
        Dim ItemReply As ServerModelReplyContext(Of AuditionGenreModel) = Await New AuditionGenreProxy(Me.UseMaster, False).GetAuditionGenreModelAsync(ID)
        If Not ItemReply.Success Then Return ItemReply.ToServerReplyContext

        ' Success without a model means the ID matched no record. The reply is rewritten to
        ' Success=False with a message such as "AuditionGenre with ID <guid> not found".
        If ItemReply.Model Is Nothing Then
            ItemReply.ResultInformation = ""
            ItemReply.Success = False
            ItemReply.ErrorContext = New ErrorContext(String.Format("AuditionGenre with ID {0} not found", ID), "", "")
            Return ItemReply.ToServerReplyContext
        End If

        'Merge the Loaded Records back
        Me.ItemModel = ItemReply.Model

        'Load Linked Tables and other Post Fetch Processing
        Dim LinkTableReply As ServerReplyContext = Await Me.LoadLinkedTablesAsync
        ' The replies from LoadLinkedTablesAsync and AfterGetItemAsync are not checked. The method
        ' returns ItemReply's result regardless of them.
        Dim AfterGetReply As ServerReplyContext = Await Me.AfterGetItemAsync

        ' Modified is cleared only after the model and all post-fetch processing are in place, so
        ' loading does not count as a user edit.
        Me.Modified = False
        Return ItemReply.ToServerReplyContext

    End Function

    ''' <summary>
    ''' No linked tables exist for this record, so this completes at once with a fresh reply.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Load Linked Tables
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Called by GetItemAsync after the model is set. Here it completes at once with a fresh
        ' reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Each stage returns its failing reply straight away, which leaves Modified set so the
        ' item still counts as unsaved.
        Dim UpdateReply As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        If Not UpdateReply.Success Then Return UpdateReply

        ' The same proxy instance is reused by UpdateLKDataAsync for the sync call.
        Dim DataProxy As New AuditionGenreProxy(Me.UseMaster, False)
        UpdateReply = Await DataProxy.UpdateAuditionGenreModelAsync(Me.ItemModel)
        If Not UpdateReply.Success Then Return UpdateReply

        UpdateReply = Await Me.AfterUpdateUserCodeAsync()
        If Not UpdateReply.Success Then Return UpdateReply

        ' Modified is cleared only after both the update and the after-update hook succeed. The
        ' reply from the after-update hook is what the caller receives, and the sync call in
        ' UpdateLKDataAsync does not change it.
        Me.Modified = False
        Await Me.UpdateLKDataAsync(DataProxy)
        Return UpdateReply

    End Function

#End Region

#Region "LK Item Methods"
    ' ------------------------ LK Item Methods ------------------------ 

    Public Async Function UpdateLKDataAsync(ByVal AuditionGenreProxy As AuditionGenreProxy) As Task
        ' ItemModel must be non-null. Added or modified is checked before deleted. An upsert sends
        ' a new model built from the current three keys, while a delete sends only the
        ' AuditionGenre key. A model that is neither added, modified nor deleted triggers no sync
        ' call.
        If Me.ItemModel.WasAddedOrModified Then 'MappingSideEffect
            Await AuditionGenreProxy.UpdateAuditionGenreToSyncAsync(True, New AuditionGenreModel() With {.AuditionGenre = Me.AuditionGenre, .Audition = Me.Audition, .Genre = Me.Genre})
        ElseIf Me.ItemModel.WasDeleted Then
            Await AuditionGenreProxy.DeleteAuditionGenreToSyncAsync(True, Me.AuditionGenre)
        End If
    End Function

#End Region

#Region "Lookups"

    '-------------- LookupsAsync ---------------------------

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' LookupsLoaded is set before the first await, so a second call made while loading is
        ' pending skips the reload. LoadLookupsCompletedAsync still runs on every call, and the
        ' result is True even when the Genre lookup failed.
        If Not Me.LookupsLoaded Then
            Me.LookupsLoaded = True

            'Populate  GenreLK Lookup Table
            Dim msr_tblGenre As ServerLKModelListReplyContext(Of LKGenreModel) = Await New GenreProxy(Me.UseMaster, False).GenreLookupAsync("").ConfigureAwait(False)
            Dim tmp_tblGenre As New List(Of LKGenreViewModel)
            ' On failure GenreLK becomes an empty list rather than Nothing. AvailableGenreLK then
            ' filters an empty list instead of returning Nothing.
            If msr_tblGenre.Success Then
                For Each sLK As LKGenreModel In msr_tblGenre.ModelList
                    tmp_tblGenre.Add(New LKGenreViewModel With {.LKGenreModel = sLK})
                Next
                Me.GenreLK = tmp_tblGenre
            Else
                Me.GenreLK = New List(Of LKGenreViewModel)
            End If


            ' Raised after GenreLK is assigned, so dependent bindings re-read the filtered list
            ' and the display name.
            Me.RaisePropertyChanged("AvailableGenreLK")
            Me.RaisePropertyChanged("Genre_DisplayName")
        End If
        Await LoadLookupsCompletedAsync()
        Return True

    End Function


#End Region

End Class
