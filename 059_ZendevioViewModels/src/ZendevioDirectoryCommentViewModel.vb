' A view model for one directory comment record, wrapping a ZendevioDirectoryCommentModel and
' exposing its Comment, Rating and two Guid keys to the UI, each with a label, a visibility rule
' and a tooltip. Every setter writes to the model and then raises the item's modified flags and,
' when attached, its parent collection's flags, so edits reach the save path. GetItemAsync fetches
' the record through ZendevioDirectoryCommentProxy and replaces the model. SaveDataAsync runs the
' before-update hook, the proxy update and the after-update hook in that order, stopping at the
' first failure.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models

Partial Public Class ZendevioDirectoryCommentViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

    Public ReadOnly Property ParentCollection As ZendevioDirectoryCommentViewModelCollection
        Get
            ' Typed view of the base ParentListCollection; CType throws InvalidCastException if a
            ' collection of another type was stored there.
            Return CType(MyBase.ParentListCollection, ZendevioDirectoryCommentViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As ZendevioDirectoryCommentModel
        Get
            ' Typed view of ItemModelBase; the constructor accepts any IBaseModel, so a model of
            ' another type makes this getter throw.
            Return CType(Me.ItemModelBase, ZendevioDirectoryCommentModel)
        End Get
        Set(value As ZendevioDirectoryCommentModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblZendevioDirectoryComment", "Comment", MaxLength:=4000)>
    Public Property Comment As String
        Get
            ' Design mode returns placeholder text, so designers show a value without a loaded
            ' model.
            If Bootstrapper.IsDesignMode Then
                Return "(Comment Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Comment
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so Comment cannot be cleared to Nothing through this
            ' setter, only to an empty string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Comment
                ' PropertyChanged is raised only when ChangePropertyValue returns True, but the
                ' marking steps below run on every assignment, including one that repeats the
                ' current value.
                If Me.ChangePropertyValue(Of String)(ItemModel.Comment, value, "Comment") Then
                    Me.RaisePropertyChanged("Comment")
                End If
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached, which matches
                ' whether the constructor added it to VmList.
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Passes the value read before the change, so the hook gets both the old value and
                ' the new one.
                Me.PropertyModified(Of String)("Comment", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Comment_Label As String
        Get
            Dim Label As String = ""
            ' UserGetLabelDsc can supply a custom label; otherwise the language table is queried
            ' with the property name as key and plain text as fallback.
            If Not Me.UserGetLabelDsc("Comment", Label) Then
                Label = ZendevioLanguage.GetLanguageString("Comment", "Comment")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Comment_Visible As Boolean
        Get
            ' User code can force the field shown or hidden; the Default case alone applies the
            ' built-in rule.
            Select Case Me.UserCodeCheckVisibility("Comment")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string equals "", so in View mode the field is hidden
                        ' when the comment is either Nothing or empty; in edit modes it is always
                        ' shown.
                        If Comment = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Comment_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("Comment")
            ' An empty or Nothing custom tooltip falls back to the fixed prompt.
            If ToolTip = "" Then ToolTip = "Enter Comment"
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property Rating_Formatted As String
        Get
            Dim Formatted As String = ""
            If Not Me.UserGetFormattedValue("Rating", Formatted) Then
                ' Without a user format, the Single is formatted with the current culture, so a
                ' rating of 3.5 shows as "3.5" or "3,5" depending on that culture.
                Formatted = String.Format("{0}", Rating)
            End If
            Return Formatted
        End Get
    End Property

    <VSEditor("tblZendevioDirectoryComment", "Rating")>
    Public Property Rating As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 rather than 0, so Rating_Visible does not hide the field
                ' in designers.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Rating
            Else
                Return 0
            End If
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Single = ItemModel.Rating
                If Me.ChangePropertyValue(Of Single)(ItemModel.Rating, value, "Rating") Then
                    Me.RaisePropertyChanged("Rating")
                    ' Rating_Formatted is derived from Rating, so it is announced alongside it to
                    ' keep bound displays in step.
                    Me.RaisePropertyChanged("Rating_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Single)("Rating", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Rating_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("Rating", Label) Then
                Label = ZendevioLanguage.GetLanguageString("Rating", "Rating")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Rating_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Rating")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A rating of exactly 0 counts as no rating and is hidden in View mode;
                        ' any nonzero value, including a negative one, is shown.
                        If Rating = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Rating_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("Rating")
            If ToolTip = "" Then ToolTip = "Enter Rating"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblZendevioDirectoryComment", "ZendevioDirectoryComment")>
    Public Property ZendevioDirectoryComment As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioDirectoryComment
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ZendevioDirectoryComment
                ' The record's own key can be changed through this setter; GetItemAsync without an
                ' ID reads this property, so a change here alters which record a reload fetches.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.ZendevioDirectoryComment, value, "ZendevioDirectoryComment") Then
                    Me.RaisePropertyChanged("ZendevioDirectoryComment")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("ZendevioDirectoryComment", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioDirectoryComment_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("ZendevioDirectoryComment", Label) Then
                Label = ZendevioLanguage.GetLanguageString("ZendevioDirectoryComment", "Zendevio Directory Comment")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property ZendevioDirectoryComment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ZendevioDirectoryComment")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Unlike Comment and Rating, the key fields stay visible in Default mode even
                    ' in View mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioDirectoryComment_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ZendevioDirectoryComment")
            If ToolTip = "" Then ToolTip = "Enter ZendevioDirectoryComment"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblZendevioDirectoryComment", "ZendevioDirectoryEntry")>
    Public Property ZendevioDirectoryEntry As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioDirectoryEntry
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ZendevioDirectoryEntry
                ' Same write-then-mark sequence as the other setters, applied to the link to the
                ' directory entry this comment belongs to.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.ZendevioDirectoryEntry, value, "ZendevioDirectoryEntry") Then
                    Me.RaisePropertyChanged("ZendevioDirectoryEntry")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("ZendevioDirectoryEntry", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioDirectoryEntry_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("ZendevioDirectoryEntry", Label) Then
                Label = ZendevioLanguage.GetLanguageString("ZendevioDirectoryEntry", "Zendevio Directory Entry")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property ZendevioDirectoryEntry_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ZendevioDirectoryEntry")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioDirectoryEntry_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ZendevioDirectoryEntry")
            If ToolTip = "" Then ToolTip = "Enter ZendevioDirectoryEntry"
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Delegates to the collection; a view model built without a collection has no parent
            ' and returns Nothing.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Specifies a new view model for a Zendevio Directory Comment
    ''' </summary>
    ''' <param name="ParentCollection">The parent viewmodel collection, containing ZendevioDirectoryCommentViewModels</param>
    ''' <param name="Attach">Specifies whether or not this viewmodel should be added as a child object of the collection</param>
    ''' <param name="ItemModel">The model that will be assigned to this viewmodel</param>
    Public Sub New(ByVal ParentCollection As ZendevioDirectoryCommentViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = True)
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' ItemTypeDsc is set before the two setup calls so they can see it.
        Me.ItemTypeDsc = "ZendevioDirectoryComments"
        Call InitialiseViewModel()
        Call DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property ZendevioDirectoryCommentViewModel_DesignMode As ZendevioDirectoryCommentViewModel
        Get
            ' Builds a designer instance with a new empty collection, attached, then gives it a
            ' blank model so the property getters have something to read.
            Dim s As New ZendevioDirectoryCommentViewModel(New ZendevioDirectoryCommentViewModelCollection, True, Nothing, Nothing, True)
            Dim m As New ZendevioDirectoryCommentModel
            s.ItemModelBase = m
            Return s
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Only fetches when no model is present; otherwise returns a new reply context without
        ' calling the server.
        If ItemModel Is Nothing Then Return Await Me.GetItemAsync Else Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads using the key held by the current model.
        Return Await GetItemAsync(Me.ZendevioDirectoryComment, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim Reply As ServerModelReplyContext(Of ZendevioDirectoryCommentModel)

        ' The mask is stored before the update check, so it is kept even when no fetch follows.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the current model is kept and a new reply is returned
        ' without contacting the server.
        If Await Me.UpdateRequiredAsync = False Then Return New ServerReplyContext

        ' Lookups are loaded here only for a standalone item; an item inside a collection leaves
        ' that to its surroundings.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Call Me.BeforeGetItem()

        ' UseMaster is passed to the proxy; the call returns a reply carrying success, error and
        ' model.
        Reply = Await (New ZendevioDirectoryCommentProxy(UseMaster)).GetZendevioDirectoryCommentAsync(ID)
        If Reply.Success Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' error, so callers can check Success alone.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("ZendevioDirectoryComment with ID {0} not found", ID), "", "")
                Return Reply.ToServerReplyContext
            End If

            ' The model is replaced only on success; on any failure the previous model and flags
            ' stay as they were.
            Me.ItemModel = Reply.Model
            Await Me.LoadLinkedTablesAsync()
            Await Me.AfterGetItemAsync()
            ' An empty property name is the INotifyPropertyChanged convention for all properties
            ' changed, refreshing every binding at once.
            Me.RaisePropertyChanged("")
            ' Cleared last so a freshly loaded item starts unmodified, whatever the preceding
            ' hooks flagged.
            Me.Modified = False
        End If

        Return Reply.ToServerReplyContext

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Completes at once with a new reply; no linked data is fetched for this item.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Called from GetItemAsync after a successful load; here it completes at once with a new
        ' reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext

        ' Each stage returns its own reply and the first failure is returned as is, so the update
        ' never runs if the before hook fails.
        Reply = Await BeforeUpdateUserCodeAsync()
        If Not Reply.Success Then Return Reply
        Reply = Await (New ZendevioDirectoryCommentProxy(UseMaster)).UpdateZendevioDirectoryCommentAsync(Me.ItemModel)
        If Not Reply.Success Then Return Reply

        Reply = Await AfterUpdateUserCodeAsync()
        ' Modified is cleared only when all three stages succeed; if the after hook fails, the
        ' server update has already happened but the item stays marked modified.
        If Reply.Success = True Then Me.Modified = False
        Return Reply
    End Function


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Sets the flag itself and also returns True, which GetItemAsync assigns to LookupsLoaded
        ' again.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
