' Wraps one report comment record as a bindable view model. Each data property reads from the
' loaded ItemModel, else from the lookup view model, else a default. Each setter writes into
' ItemModel, marks it modified, flags this item (and its collection when attached) as modified and
' records the old value. Every field also has label, visibility and tooltip accessors: user code
' can override each one, and the language strings are the fallback. GetItemAsync fetches the
' record through ReportCommentProxy and then runs the linked-table and after-get steps.
' SaveDataAsync runs the before-update hook, the update and the after-update hook in that order,
' then pushes a sync copy.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks

''' <summary>
''' ReportComment View Model Base
''' </summary>
Public Class ReportCommentViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base class's list slot; CType throws if that slot holds a different
    ''' collection type, and yields Nothing when the item has no collection.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ReportCommentViewModelCollection
        Get
            Return CType(Me.ParentListCollection, ReportCommentViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the base ItemModelBase slot, so getters and setters share one underlying
    ''' record with the base class.
    ''' </summary>
    Public Property ItemModel As ReportCommentModel
        Get
            Return CType(Me.ItemModelBase, ReportCommentModel)
        End Get
        Set(value As ReportCommentModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region "Properties"

    ''' <summary>
    ''' Binds the property to the Archive column of tblReportComment for the editor metadata.
    ''' </summary>
    <VSEditor("tblReportComment", "Archive")>
    Public Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Archive
            ElseIf Me.LKReportCommentViewModel IsNot Nothing Then
                Return Me.LKReportCommentViewModel.GetValue(Of Boolean)("Archive")
            End If
            ' Reached when neither the full model nor a lookup row is present; Nothing converts to
            ' False for a Boolean.
            Return Nothing
        End Get
        Set(value As Boolean)

            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before the change so PropertyModified can report it
                ' afterwards.
                Dim beforeValue = Me.ItemModel.Archive

                ' PropertyChanged is raised only when ChangePropertyValue reports a change, but
                ' the model and modified flags below are set even when the same value is assigned
                ' again.
                If Me.ChangePropertyValue(Me.ItemModel.Archive, value, "Archive") Then
                    Me.RaisePropertyChanged("Archive")
                End If
                Me.ItemModel.MarkAsModified()

                ' Only an attached item pushes the flag to its collection, so the collection knows
                ' it holds unsaved rows.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Boolean)("Archive", beforeValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim strLabelDsc = ""
            ' When user code supplies a label, UserGetLabelDsc returns True and fills strLabelDsc;
            ' otherwise the language table is asked for the "Archive" key, with "Archive" as the
            ' default text.
            If Me.UserGetLabelDsc("Archive", strLabelDsc) = True Then
            Else
                strLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            ' User code decides first; Hide and Show are final, and any value other than the three
            ' listed leaves the Select, so the getter returns False, the Boolean default.
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For Archive both branches show the field, so view mode makes no difference
                    ' here.
                    Select Case Me.ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.Search

                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("Archive")
            ' Both an empty string and Nothing compare equal to "" in VB, so either one falls back
            ' to the language string.
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is declared only as editor metadata; the setter does not truncate or check the
    ''' length.
    ''' </summary>
    <VSEditor("tblReportComment", "CommentText", MaxLength:=4000)>
    Public Property CommentText() As String
        Get
            ' Design-time placeholder text, shown in the designer without touching any model.
            If Bootstrapper.IsDesignMode Then Return "(CommentText Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CommentText
            ElseIf Me.LKReportCommentViewModel IsNot Nothing Then
                Return Me.LKReportCommentViewModel.GetValue(Of String)("CommentText")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the text cannot be cleared to Nothing through this
            ' setter; an empty string is still stored.
            If value Is Nothing Then Return
            If Me.ItemModel Is Nothing Then Return

            Dim beforeValue = Me.ItemModel.CommentText

            If Me.ChangePropertyValue(Me.ItemModel.CommentText, value, "CommentText") Then
                Me.RaisePropertyChanged("CommentText")
            End If
            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("CommentText", beforeValue, True)

        End Set
    End Property

    Public ReadOnly Property CommentText_Label() As String
        Get
            Dim strLabelDsc = ""
            If Me.UserGetLabelDsc("CommentText", strLabelDsc) = True Then
            Else
                strLabelDsc = XperiosLanguage.GetLanguageString("CommentText", "Comment Text")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property CommentText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CommentText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In VB, Nothing = "" is True, so in Search mode the field is hidden
                            ' both when the text is empty and when no value is available.
                            If Me.CommentText = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property CommentText_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("CommentText")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("CommentText_ToolTip", "Enter Comment Text")
            End If
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblReportComment", "Position")>
    Public Property Position() As Integer
        Get
            ' Design-time placeholder position.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Position
            ElseIf Me.LKReportCommentViewModel IsNot Nothing Then
                Return Me.LKReportCommentViewModel.GetValue(Of Integer)("Position")
            End If
            ' Nothing converts to 0 for an Integer.
            Return Nothing
        End Get
        Set(value As Integer)

            If Me.ItemModel IsNot Nothing Then
                Dim beforeValue = Me.ItemModel.Position

                If Me.ChangePropertyValue(Me.ItemModel.Position, value, "Position") Then
                    Me.RaisePropertyChanged("Position")
                End If
                Me.ItemModel.MarkAsModified()

                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Integer)("Position", beforeValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Position_Label() As String
        Get
            Dim strLabelDsc = ""
            If Me.UserGetLabelDsc("Position", strLabelDsc) = True Then
            Else
                strLabelDsc = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property Position_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Comparing an Integer to Nothing means comparing it to 0, so in
                            ' Search mode a position of 0 hides the field; for example, Position 3
                            ' shows and Position 0 hides.
                            If Me.Position = Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property Position_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("Position")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Position_ToolTip", "Enter Position")
            End If
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblReportComment", "ReportComment")>
    Public Property ReportComment() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ReportComment
            ElseIf Me.LKReportCommentViewModel IsNot Nothing Then
                ' The lookup row stores this key under "ID" rather than "ReportComment", so a
                ' lookup-only item still exposes its key; GetItemAsync relies on this to fetch the
                ' full record.
                Return Me.LKReportCommentViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)

            If Me.ItemModel IsNot Nothing Then
                Dim beforeValue = Me.ItemModel.ReportComment

                If Me.ChangePropertyValue(Me.ItemModel.ReportComment, value, "ReportComment") Then
                    Me.RaisePropertyChanged("ReportComment")
                End If
                Me.ItemModel.MarkAsModified()

                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid)("ReportComment", beforeValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportComment_Label() As String
        Get
            Dim strLabelDsc = ""
            If Me.UserGetLabelDsc("ReportComment", strLabelDsc) = True Then
            Else
                strLabelDsc = XperiosLanguage.GetLanguageString("ReportComment", "Report Comment")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ReportComment_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportComment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.Search

                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportComment_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ReportComment")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ReportComment_ToolTip", "Enter Report Comment")
            End If
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblReportComment", "ReportCommentCategory")>
    Public Property ReportCommentCategory() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ReportCommentCategory
            ElseIf Me.LKReportCommentViewModel IsNot Nothing Then
                Return Me.LKReportCommentViewModel.GetValue(Of Guid)("ReportCommentCategory")
            End If
            Return Nothing
        End Get
        Set(value As Guid)

            If Me.ItemModel IsNot Nothing Then
                Dim beforeValue = Me.ItemModel.ReportCommentCategory

                If Me.ChangePropertyValue(Me.ItemModel.ReportCommentCategory, value, "ReportCommentCategory") Then
                    Me.RaisePropertyChanged("ReportCommentCategory")
                    ' The companion lookup-display property is notified as well, so any binding
                    ' that shows the category's description refreshes when the key changes.
                    Me.RaisePropertyChanged("ReportCommentCategory_ReportCommentCategoryLK")
                End If
                Me.ItemModel.MarkAsModified()

                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid)("ReportCommentCategory", beforeValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportCommentCategory_Label() As String
        Get
            Dim strLabelDsc = ""
            If Me.UserGetLabelDsc("ReportCommentCategory", strLabelDsc) = True Then
            Else
                strLabelDsc = XperiosLanguage.GetLanguageString("ReportCommentCategory", "Report Comment Category")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ReportCommentCategory_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportCommentCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.Search

                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportCommentCategory_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ReportCommentCategory")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ReportCommentCategory_ToolTip", "Enter Report Comment Category")
            End If
            Return strToolTip
        End Get
    End Property

#End Region

    Public ReadOnly Property LKReportCommentViewModel As LKReportCommentViewModel
        Get
            ' Typed view over the base LKViewModel slot; yields Nothing when no lookup view model
            ' is set, which lets the property getters fall through to their defaults.
            Return CType(Me.LKViewModel, LKReportCommentViewModel)
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' An item that belongs to no collection has no root view model.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property

    Public Sub New(ParentCollection As ReportCommentViewModelCollection,
                    Attach As Boolean,
                    ItemModel As IBaseModel,
                    Optional LKViewModel As ILKBaseViewModel = Nothing,
                    Optional ComplexViewModel As Boolean = False)

        ' The parent, model and lookup slots are all filled before the item is added to the list
        ' and before InitialiseViewModel runs, so initialisation sees a complete item.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "ReportComments"

        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Replaces the lookup view model with one that holds a new, empty lookup model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim VM As New LKReportCommentViewModel With {
            .LKReportCommentModel = New Models.LKReportCommentModel
        }
        Me.LKViewModel = VM

    End Sub

#Region "Property changed events"

    ''' <summary>
    ''' Backing field for editor selection state; it is kept outside ItemModel and never sets the
    ''' Modified flags.
    ''' </summary>
    Private m_SelectionStart As Integer

    Public Property SelectionStart As Integer
        Set(value As Integer)
            ' PropertyChanged is raised only when the stored value actually changes; an empty name
            ' is passed to ChangePropertyValue for this UI-only value.
            If ChangePropertyValue(Me.m_SelectionStart, value, "") Then
                Me.RaisePropertyChanged("SelectionStart")
            End If
        End Set
        Get
            Return Me.m_SelectionStart
        End Get
    End Property

    Private m_SelectionLength As Integer

    Public Property SelectionLength As Integer
        Set(value As Integer)
            If ChangePropertyValue(Me.m_SelectionLength, value, "") Then
                Me.RaisePropertyChanged("SelectionLength")
            End If
        End Set
        Get
            Return Me.m_SelectionLength
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Besides the base handling, any change in this item's modified state marks the root view
    ''' model as modified, so the whole aggregate is treated as unsaved.
    ''' </summary>
    Public Overrides Sub ModifiedChanged()
        MyBase.ModifiedChanged()
        Me.RootViewModel.Modified = True
    End Sub


    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The server is contacted only when no full model is loaded yet; otherwise a new
        ' ServerReplyContext is returned without any call.
        If Me.ItemModel Is Nothing Then
            Return Await GetItemAsync(0)

        End If
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID comes from the ReportComment property, which reads the lookup row's "ID" when no
        ' model is loaded, so a list entry built from lookup data alone can load its full record.
        Return Await Me.GetItemAsync(Me.ReportComment, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored on the instance before anything else, so later steps can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports that no reload is needed, the current model is kept and
        ' nothing is fetched.
        If Await Me.UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded here only for a standalone item with no parent collection.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        End If
        Me.BeforeGetItem()

        Dim proxy As New ReportCommentProxy(Me.UseMaster, False)
        Dim modelReplyContext As ServerModelReplyContext(Of ReportCommentModel) = Await proxy.GetReportCommentModelAsync(ID)
        ' A failed call is passed straight back, converted to the plain reply type.
        If modelReplyContext.Success = False Then
            Return modelReplyContext.ToServerReplyContext
        End If
        ' A successful call that returns no model is turned into a failure; for example, an
        ' unknown ID yields Success False with the message "ReportComment with ID <id> not found".
        If modelReplyContext.Model Is Nothing Then
            modelReplyContext.ResultInformation = ""
            modelReplyContext.Success = False
            modelReplyContext.ErrorContext = New ErrorContext($"ReportComment with ID {ID} not found", "", "")
            Return modelReplyContext.ToServerReplyContext
        End If

        ' The model is assigned before the linked-table and after-get steps so they work on the
        ' fetched record.
        Me.ItemModel = modelReplyContext.Model

        ' The replies from LoadLinkedTablesAsync and AfterGetItemAsync are not inspected; the
        ' method's result is always the fetch reply.
        Dim reply = Await Me.LoadLinkedTablesAsync()

        Dim afterReply = Await Me.AfterGetItemAsync()

        ' Cleared last so that freshly loaded values do not count as user edits.
        Me.Modified = False
        Return modelReplyContext.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Completes at once with an empty reply; no linked tables are read for a report comment.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function
    ''' <summary>
    ''' Like GetLinkedTablesAsync, this completes immediately with an empty reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)


        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Each of the three steps stops the save on failure and returns that step's reply, so
        ' Modified stays True and the sync step is skipped.
        Dim replyContext = Await Me.BeforeUpdateUserCodeAsync()
        If replyContext.Success = False Then
            Return replyContext
        End If

        Dim proxy As New ReportCommentProxy(Me.UseMaster, False)

        replyContext = Await proxy.UpdateReportCommentModelAsync(Me.ItemModel)
        If replyContext.Success = False Then
            Return replyContext
        End If

        replyContext = Await Me.AfterUpdateUserCodeAsync()
        If replyContext.Success = False Then
            Return replyContext
        End If

        ' Cleared only after the update and both hooks have succeeded.
        Me.Modified = False

        ' Pushed after the save with the same proxy; its outcome does not change the reply, which
        ' comes from the after-update hook.
        Await Me.UpdateLKDataAsync(proxy)

        Return replyContext

    End Function

    ''' <summary>
    ''' Requires ItemModel to be loaded, because its WasAddedOrModified and WasDeleted flags decide
    ''' the action; an item that is neither added, modified nor deleted sends nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ReportCommentProxy As ReportCommentProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            ' Builds a separate ReportCommentModel copied from the current property values, which
            ' read from ItemModel here, and sends it to the sync store.
            Dim lkTable As New ReportCommentModel With {
                .ReportComment = Me.ReportComment,
                    .CommentText = Me.CommentText,
                    .ReportCommentCategory = Me.ReportCommentCategory,
                    .Archive = Me.Archive,
                    .Position = Me.Position
                }

            Await ReportCommentProxy.UpdateReportCommentToSyncAsync(True, lkTable)

        ElseIf Me.ItemModel.WasDeleted Then
            ' For a deleted record only the key is sent, so the sync store can remove its row.
            Await ReportCommentProxy.DeleteReportCommentToSyncAsync(True, Me.ReportComment)
        End If
    End Function

    ''' <summary>
    ''' There are no lookups to fetch, so the flag is simply set and True is returned.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
