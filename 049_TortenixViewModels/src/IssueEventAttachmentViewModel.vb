' Wraps an attachment row of an issue event as a bindable, editable view-model. Its four column
' properties read the loaded model, fall back to the lookup view-model when none is loaded, and
' write back into the model while flagging the item, and an attached item's parent collection, as
' modified. Label, visibility and tooltip companions consult user hooks before defaults.
' IssueEventID resolves to a cached issue-event lookup, loaded in the background, that feeds
' read-only properties about the parent event. GetItem fills the model through a proxy, Save
' writes it back and mirrors it into an offline sync table, and AttachmentURL lazily fetches a
' secure file link.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
#Const HOTTOWEL = 1
''' <summary>
''' Relies on the base class for ItemModelBase, LKViewModel, Modified, Attached, ViewMode and the
''' user hooks; this class adds the typed columns, the issue-event lookup and the load and save
''' calls.
''' </summary>
Public Class IssueEventAttachmentViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Base Properties"
    ''' <summary>
    ''' Typed back-reference to the owning collection; Nothing for a standalone item, which makes
    ''' GetItem load lookups itself and makes both parent view-model properties return Nothing.
    ''' </summary>
    Private m_ParentCollection As IssueEventAttachmentViewModelCollection
    Public Property ParentCollection() As IssueEventAttachmentViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal value As IssueEventAttachmentViewModelCollection)
            ' Only when the reference actually changes is the notification raised and the base
            ' ParentListCollection updated, so the base class sees the same collection as this
            ' typed field.
            If ChangePropertyValue(Of IssueEventAttachmentViewModelCollection)(Me.m_ParentCollection, value, "") Then
                RaisePropertyChanged(NameOf(ParentCollection))
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Typed view over the base ItemModelBase; every column setter dereferences it without a check,
    ''' so a model must be assigned before any column is written.
    ''' </summary>
    Public Property ItemModel() As IssueEventAttachmentModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As IssueEventAttachmentModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
#End Region
#Region " Database Column Bindings"
#Region " AttachmentID "
    ''' <summary>
    ''' Entity Property binds to AttachmentID in database table tblIssueEventAttachment
    ''' </summary>
    <VSEditor("tblIssueEventAttachment", "AttachmentID")>
    Public Property AttachmentID() As Guid
        Get
            ' The designer path returns a fixed value without touching the model or the lookup
            ' view-model.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Source order is the loaded model first, then the lookup view-model created by
                ' InitLookupViewModel, and otherwise Nothing, which for a Guid yields the type's
                ' default value.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AttachmentID
                Else
                    If LKIssueEventAttachmentViewModel IsNot Nothing Then
                        Return LKIssueEventAttachmentViewModel.GetValue(Of Guid)(NameOf(LKIssueEventAttachmentViewModel.ID))
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Guid)
            ' The old value is captured before the write so PropertyModified can be told what the
            ' column changed from.
            Dim currentValue As Guid = Me.ItemModel.AttachmentID
            ' The model property is passed ByRef, which VB handles by copying it in and writing it
            ' back after the call; the boolean result only decides whether the change notification
            ' is raised.
            If ChangePropertyValue(Of Guid)(Me.ItemModel.AttachmentID, value, NameOf(AttachmentID)) Then
                RaisePropertyChanged(NameOf(AttachmentID))
            End If
            ' The modified flags below are set on every assignment, even when ChangePropertyValue
            ' reported no change, so writing the same value back still marks the item as modified.
            ItemModel.MarkAsModified()
            ' An attached item must have a non-Nothing ParentCollection here; the constructor adds
            ' such items to the parent's vmList, and the parent is flagged so the collection as a
            ' whole knows it has unsaved work.
            If Attached Then
                'Flag Changes in Parent Collection - the Static collection is the parent and is flagged as modified.
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid)(NameOf(AttachmentID), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property AttachmentID_Label() As String
        Get
            Dim labelDsc As String = ""
            ' UserGetLabelDsc is an override hook that fills labelDsc and returns True when it
            ' supplies a label; otherwise GetTextString resolves the column-name key with the
            ' English text as its fallback.
            If Not UserGetLabelDsc(NameOf(AttachmentID), labelDsc) Then
                labelDsc = GetTextString(NameOf(AttachmentID), "Attachment ID")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property AttachmentID_Visible() As Boolean
        Get
            ' The user hook decides first; only Inherited falls through to the built-in rule, and
            ' for this column that rule shows the field in every view mode. Any value outside the
            ' three listed cases hides it.
            Select Case UserCodeCheckVisibility(NameOf(AttachmentID))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherited
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AttachmentID_ToolTip() As String
        Get
            Dim toolTip As String
            ' An empty user tooltip, which under VB string equality also matches Nothing, falls
            ' back to the generic prompt.
            toolTip = UserDefinedToolTip(NameOf(AttachmentID))
            If toolTip = "" Then toolTip = "Enter AttachmentID"
            Return toolTip
        End Get
    End Property
#End Region
#Region " IssueEventID "
    ''' <summary>
    ''' Entity Property binds to IssueEventID in database table tblIssueEventAttachment
    ''' </summary>
    <VSEditor("tblIssueEventAttachment", "IssueEventID")>
    Public Property IssueEventID() As Guid
        Get
            ' Same source order as AttachmentID; the lookup fallback reads the value by the
            ' literal key "IssueEventID".
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueEventID
                Else
                    If LKIssueEventAttachmentViewModel IsNot Nothing Then
                        Return LKIssueEventAttachmentViewModel.GetValue(Of Guid)("IssueEventID")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Guid)
            ' Also driven by the IssueEventID_IssueEventLK setter when a different event is
            ' picked; a new ID makes the cached lookup stale, so the next read of that property
            ' starts a reload.
            Dim currentValue As Guid = Me.ItemModel.IssueEventID
            If ChangePropertyValue(Of Guid)(Me.ItemModel.IssueEventID, value, NameOf(IssueEventID)) Then
                RaisePropertyChanged(NameOf(IssueEventID))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                'Flag Changes in Parent Collection - the Static collection is the parent and is flagged as modified.
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid)(NameOf(IssueEventID), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property IssueEventID_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(IssueEventID), labelDsc) Then
                labelDsc = GetTextString(NameOf(IssueEventID), "Issue Event ID")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property IssueEventID_Visible() As Boolean
        Get
            ' Shown in every view mode when the hook returns Inherited; hidden for False or any
            ' unlisted result.
            Select Case UserCodeCheckVisibility(NameOf(IssueEventID))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherited
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueEventID_ToolTip() As String
        Get
            Dim toolTip As String
            toolTip = UserDefinedToolTip(NameOf(IssueEventID))
            If toolTip = "" Then toolTip = "Enter IssueEventID"
            Return toolTip
        End Get
    End Property
#End Region
#Region " AttachmentName "
    ''' <summary>
    ''' Entity Property binds to AttachmentName in database table tblIssueEventAttachment
    ''' </summary>
    <VSEditor("tblIssueEventAttachment", "AttachmentName", MaxLength:=100)>
    Public Property AttachmentName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AttachmentName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AttachmentName
                Else
                    If LKIssueEventAttachmentViewModel IsNot Nothing Then
                        Return LKIssueEventAttachmentViewModel.GetValue(Of String)("AttachmentName")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely: no write, no modified flags and no
            ' PropertyModified call, so a binding that pushes Nothing cannot clear the name or
            ' mark the item dirty.
            If value IsNot Nothing Then
                Dim currentValue As String = Me.ItemModel.AttachmentName
                If ChangePropertyValue(Of String)(Me.ItemModel.AttachmentName, value, NameOf(AttachmentName)) Then
                    RaisePropertyChanged(NameOf(AttachmentName))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    'Flag Changes in Parent Collection - the Static collection is the parent and is flagged as modified.
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(AttachmentName), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AttachmentName_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AttachmentName), labelDsc) Then
                ' The same hook-then-text-resource rule as the other labels, keyed by the column
                ' name.
                labelDsc = GetTextString(NameOf(AttachmentName), "Attachment Name")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property AttachmentName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AttachmentName))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherited
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' In the details view an empty name hides the field, and because VB string
                        ' equality treats Nothing as equal to "", a missing name is hidden too;
                        ' other view modes always show it.
                        If AttachmentName = "" Then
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
    Public ReadOnly Property AttachmentName_ToolTip() As String
        Get
            Dim toolTip As String
            toolTip = UserDefinedToolTip(NameOf(AttachmentName))
            If toolTip = "" Then toolTip = "Enter AttachmentName"
            Return toolTip
        End Get
    End Property
#End Region
#Region " MediaType "
    ''' <summary>
    ''' Entity Property binds to MediaType in database table tblIssueEventAttachment
    ''' </summary>
    <VSEditor("tblIssueEventAttachment", "MediaType", MaxLength:=100)>
    Public Property MediaType() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MediaType Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.MediaType
                Else
                    If LKIssueEventAttachmentViewModel IsNot Nothing Then
                        Return LKIssueEventAttachmentViewModel.GetValue(Of String)("MediaType")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Same Nothing guard as AttachmentName: a Nothing value leaves the model and all
            ' modified flags untouched.
            If value IsNot Nothing Then
                Dim currentValue As String = Me.ItemModel.MediaType
                If ChangePropertyValue(Of String)(Me.ItemModel.MediaType, value, NameOf(MediaType)) Then
                    RaisePropertyChanged(NameOf(MediaType))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    'Flag Changes in Parent Collection - the Static collection is the parent and is flagged as modified.
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(MediaType), currentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MediaType_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(MediaType), labelDsc) Then
                labelDsc = GetTextString(NameOf(MediaType), "Media Type")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property MediaType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(MediaType))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherited
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Hidden in details when the media type is empty or Nothing, shown in any
                        ' other view mode.
                        If MediaType = "" Then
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
    Public ReadOnly Property MediaType_ToolTip() As String
        Get
            Dim toolTip As String
            toolTip = UserDefinedToolTip(NameOf(MediaType))
            If toolTip = "" Then toolTip = "Enter MediaType"
            Return toolTip
        End Get
    End Property
#End Region
#End Region
    ''' <summary>
    ''' Returns width of the platform edit form. Used to set width of the edit form displayed in Xaml when VM is bound to DataContext of the dialog.
    ''' </summary>
    Public ReadOnly Property FormWidth() As Integer
        Get
            ' A positive user-defined width wins; zero or a negative value falls back to 800, so a
            ' hook returning 650 gives 650 and one returning 0 gives 800.
            If MyBase.UserGetFormWidth > 0 Then
                Return MyBase.UserGetFormWidth
            Else
                Return 800
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns height of the platform edit form. Used to set height of the edit form displayed in Xaml when VM is bound to DataContext of the dialog.
    ''' </summary>
    Public ReadOnly Property FormHeight() As Integer
        Get
            ' Same rule as FormWidth, with 320 as the fallback when the hook returns zero or less.
            If MyBase.UserGetFormHeight > 0 Then
                Return MyBase.UserGetFormHeight
            Else
                Return 320
            End If
        End Get
    End Property
#Region "Standard Properties"
    Private Property vmLK As ObservableCollection(Of ILKIssueEventAttachmentViewModel)
    ''' <summary>
    ''' Exposes the base LKViewModel as the typed lookup; the column getters read from it only when
    ''' no ItemModel is loaded.
    ''' </summary>
    Public ReadOnly Property LKIssueEventAttachmentViewModel() As LKIssueEventAttachmentViewModel
        Get
            Return MyBase.LKViewModel
        End Get
    End Property
    Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
        Get
            ' Both parent view-models are reached through the collection, so a standalone item has
            ' neither.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
    ''' <summary>
    ''' When Attach is True the parent must not be Nothing, because the item adds itself to the
    ''' parent's vmList before initialisation runs.
    ''' </summary>
    Sub New(ByVal ParentCollection As IssueEventAttachmentViewModelCollection, ByVal Attach As Boolean)
        'Used when binding to Edit dialog
        Me.ParentCollection = ParentCollection
        ' Attached is set before any column can be written, since the setters use it to decide
        ' whether to flag the parent collection.
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub
    Private Sub ViewModelInitialisation()
        ' Starts on the first tab and skips building the menu toolbar in the designer.
        SelectedTabIndex = 0
        ItemTypeDsc = "IssueEventAttachments"
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' An attachment has no child tables, so the call GetItem makes after loading does nothing.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        'No Linked Tables
    End Sub
    Protected Overrides Sub InitLookupViewModel()
        ' The lookup view-model starts with an empty model; the column getters only fall back to
        ' it while ItemModel is Nothing.
        LKViewModel = New LKIssueEventAttachmentViewModel() With {.LKIssueEventAttachmentModel = New LKIssueEventAttachmentModel}
    End Sub
#Region "Constraints"

    ''' <summary>
    ''' Cache for the parent issue-event lookup; it counts as stale whenever its ID differs from
    ''' IssueEventID.
    ''' </summary>
    Private m_IssueEventID_IssueEventLK As LKIssueEventViewModel
    Public Property IssueEventID_IssueEventLK() As LKIssueEventViewModel
        Get
            ' A load is only attempted when IssueEventID holds a value other than the Guid default
            ' and the cache is empty or belongs to another event.
            If IssueEventID <> Nothing Then
                If m_IssueEventID_IssueEventLK Is Nothing OrElse m_IssueEventID_IssueEventLK.ID <> IssueEventID Then
                    ' The load runs on a background task and the getter does not wait, so a read
                    ' that starts a load returns Nothing or the stale entry; once the new entry is
                    ' cached, EnsureIssueEventID_IssueEventLKLoaded raises the notifications that
                    ' make bindings read again.
                    Task.Run(Async Function() As Task
                                 Await EnsureIssueEventID_IssueEventLKLoaded()
                             End Function)
                End If
            End If
#Region "LookupControl Get"
            Return m_IssueEventID_IssueEventLK
#End Region
        End Get
        Set(ByVal value As LKIssueEventViewModel)
            ' The selected lookup is cached as given, and its ID is copied into IssueEventID only
            ' if it differs, which keeps cache and column consistent without re-marking an
            ' unchanged item. Assigning Nothing clears the cache and leaves IssueEventID
            ' untouched.
            m_IssueEventID_IssueEventLK = value
            If m_IssueEventID_IssueEventLK IsNot Nothing Then
                If IssueEventID <> m_IssueEventID_IssueEventLK.ID Then
                    IssueEventID = m_IssueEventID_IssueEventLK.ID
                    ' Attached items flag the parent collection and standalone items flag
                    ' themselves; the IssueEventID setter has already set Modified as well.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property IssueEventID_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Reading through the lookup property means this can start the background load and
                ' returns Nothing until the lookup is cached.
                Dim e As LKIssueEventViewModel = IssueEventID_IssueEventLK
                If e Is Nothing Then Return Nothing
                Return e.DisplayName
            End If
        End Get
    End Property
#Region "Static Key Properties"
#Region "Coded binders for lookup IssueEventID_IssueEventLK (LKIssueEvent)"
    ''' <summary>
    ''' Each read-only property in this region exposes a column of the referenced issue event,
    ''' returns the type's default while the lookup is absent, and reads it through
    ''' IssueEventID_IssueEventLK, so any of them can start the background load.
    ''' </summary>
    <VSEditor("tblIssueEvent", "IssueID")>
    Public ReadOnly Property IssueEventID_IssueID() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim e As LKIssueEventViewModel = IssueEventID_IssueEventLK
                If e Is Nothing Then Return Nothing
                Return e.IssueID
            End If
        End Get
    End Property
    Public ReadOnly Property IssueEventID_IssueID_Label() As String
        Get
            Dim labelDsc As String = ""
            ' The user hook is keyed by the prefixed property name, while the text resource falls
            ' back to the bare column key of the issue-event table.
            If Not UserGetLabelDsc(NameOf(IssueEventID_IssueID), labelDsc) Then
                labelDsc = GetTextString("IssueID", "Issue ID")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property IssueEventID_IssueID_Visible() As Boolean
        Get
            ' With Inherited the field shows in every view mode; False or any unlisted result
            ' hides it.
            Select Case UserCodeCheckVisibility(NameOf(IssueEventID_IssueID))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherited
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblIssueEvent", "AuthorZendevioID")>
    Public ReadOnly Property IssueEventID_AuthorZendevioID() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim e As LKIssueEventViewModel = IssueEventID_IssueEventLK
                If e Is Nothing Then Return Nothing
                Return e.AuthorZendevioID
            End If
        End Get
    End Property
    Public ReadOnly Property IssueEventID_AuthorZendevioID_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(IssueEventID_AuthorZendevioID), labelDsc) Then
                labelDsc = GetTextString("AuthorZendevioID", "Author Zendevio ID")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property IssueEventID_AuthorZendevioID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(IssueEventID_AuthorZendevioID))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherited
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblIssueEvent", "AuthorName", MaxLength:=50)>
    Public ReadOnly Property IssueEventID_AuthorName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AuthorName Value)"
            Else
                Dim e As LKIssueEventViewModel = IssueEventID_IssueEventLK
                If e Is Nothing Then Return Nothing
                Return e.AuthorName
            End If
        End Get
    End Property
    Public ReadOnly Property IssueEventID_AuthorName_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(IssueEventID_AuthorName), labelDsc) Then
                labelDsc = GetTextString("AuthorName", "Author Name")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property IssueEventID_AuthorName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(IssueEventID_AuthorName))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherited
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' In details the author field hides when the name is empty or Nothing,
                        ' which includes the period before the lookup has loaded.
                        If IssueEventID_AuthorName = "" Then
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
    <VSEditor("tblIssueEvent", "IssueEventDetail", MaxLength:=4000)>
    Public ReadOnly Property IssueEventID_IssueEventDetail() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(IssueEventDetail Value)"
            Else
                Dim e As LKIssueEventViewModel = IssueEventID_IssueEventLK
                If e Is Nothing Then Return Nothing
                Return e.IssueEventDetail
            End If
        End Get
    End Property
    Public ReadOnly Property IssueEventID_IssueEventDetail_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(IssueEventID_IssueEventDetail), labelDsc) Then
                labelDsc = GetTextString("IssueEventDetail", "Issue Event Detail")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property IssueEventID_IssueEventDetail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(IssueEventID_IssueEventDetail))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherited
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Same details-view rule as the author name, applied to the event detail
                        ' text.
                        If IssueEventID_IssueEventDetail = "" Then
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
    <VSEditor("tblIssueEvent", "IssueEventDateTime")>
    Public ReadOnly Property IssueEventID_IssueEventDateTime() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim e As LKIssueEventViewModel = IssueEventID_IssueEventLK
                ' Nothing gives the default Date here, which the matching Visible property treats
                ' as no value.
                If e Is Nothing Then Return Nothing
                Return e.IssueEventDateTime
            End If
        End Get
    End Property
    Public ReadOnly Property IssueEventID_IssueEventDateTime_Formatted() As String
        Get
            Dim formattedDsc As String = ""
            ' A user format from the hook takes precedence; the built-in format is only used when
            ' the hook returns False.
            If Not UserGetFormattedValue(NameOf(IssueEventID_IssueEventDateTime), formattedDsc) Then
                ' The built-in format uses the current UI culture and writes a two-digit day,
                ' abbreviated month name and two-digit year separated by dashes; while the lookup
                ' is missing it formats the default Date.
                formattedDsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueEventID_IssueEventDateTime)
            End If
            Return formattedDsc
        End Get
    End Property
    Public ReadOnly Property IssueEventID_IssueEventDateTime_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(IssueEventID_IssueEventDateTime), labelDsc) Then
                labelDsc = GetTextString("IssueEventDateTime", "Issue Event Date Time")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property IssueEventID_IssueEventDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(IssueEventID_IssueEventDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherited
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Comparing to Nothing matches the default Date, so in details the field
                        ' stays hidden until a real date is loaded.
                        If IssueEventID_IssueEventDateTime = Nothing Then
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
    <VSEditor("tblIssueEvent", "EventType", MaxLength:=1)>
    Public ReadOnly Property IssueEventID_EventType() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "A"
            Else
                Dim e As LKIssueEventViewModel = IssueEventID_IssueEventLK
                If e Is Nothing Then Return Nothing
                Return e.EventType
            End If
        End Get
    End Property
    Public ReadOnly Property IssueEventID_EventType_Formatted() As String
        Get
            Dim formattedDsc As String = ""
            If Not UserGetFormattedValue(NameOf(IssueEventID_EventType), formattedDsc) Then
                ' A Nothing code maps to an empty string before any translation is attempted.
                If IssueEventID_EventType Is Nothing Then
                    formattedDsc = ""
                Else
                    ' Single-letter codes map to fixed English descriptions, so "H" gives "Help
                    ' Desk Post" and "U" gives "UserPost"; any unlisted code gives an empty
                    ' string.
                    Select Case IssueEventID_EventType
                        Case "A"
                            formattedDsc = "Progress Acknowledged"
                        Case "H"
                            formattedDsc = "Help Desk Post"
                        Case "N"
                            formattedDsc = "Help Desk Internal Note"
                        Case "P"
                            formattedDsc = "Help Desk Progress"
                        Case "T"
                            formattedDsc = "Help Desk Transfer"
                        Case "U"
                            formattedDsc = "UserPost"
                        Case Else
                            formattedDsc = ""
                    End Select
                End If
            End If
            Return formattedDsc
        End Get
    End Property
    Public ReadOnly Property IssueEventID_EventType_Label() As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(IssueEventID_EventType), labelDsc) Then
                labelDsc = GetTextString("EventType", "Event Type")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property IssueEventID_EventType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(IssueEventID_EventType))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherited
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' In details the field hides when the code is empty or, by VB string
                        ' equality, Nothing.
                        If IssueEventID_EventType = "" Then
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
#End Region
#End Region
#End Region
#End Region
#Region "IncludeDependantsMask"
    Public Shared ReadOnly Property IssueEventAttachmentViewModel_DesignMode() As IssueEventAttachmentViewModel
        Get
            ' Builds an attached item for the designer with a fresh collection and an empty model,
            ' assigned through ItemModelBase directly.
            Dim vm As New IssueEventAttachmentViewModel(New IssueEventAttachmentViewModelCollection, True)
            Dim mdl As New IssueEventAttachmentModel
            vm.ItemModelBase = mdl
            Return vm
        End Get
    End Property
#End Region
#Region "LookupControls"
#Region "Constraints"
#End Region
#End Region
#Region "Query Functions"
    'GET ITEM
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the requested key in the base ID before delegating, since the parameterless
        ' overload fetches the record by that ID.
        MyBase.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        MyBase.IncludeDependantsMask = IncludeDependantsMask
        ' When the base class reports that no update is needed, an empty reply is returned and no
        ' server call is made.
        If UpdateRequired() = False Then Return New ServerReplyContext
        ' Items inside a collection skip lookup loading here; for standalone items LookupsLoaded
        ' keeps a second call from loading again.
        If ParentCollection Is Nothing Then
            'Only load lookups if there is no parent collection
            If LookupsLoaded = False Then  'If the items have already been loaded - do not reload
                LookupsLoaded = Await LoadLookups()
            End If
        End If
        MyBase.BeforeGetItem()
        'instantiate a Proxy class to get the requested record
        Dim proxy As New IssueEventAttachmentProxy
        ' The reply carries both a status and a model; a successful call can still come back with
        ' no model.
        Dim serverReply As ServerModelReplyContext(Of IssueEventAttachmentModel) = Await proxy.GetIssueEventAttachmentAsync(ID, False)

        If serverReply.Success Then
            ' A missing record is turned into a failed reply with a not-found message, so callers
            ' only need to check Success.
            If serverReply.Model Is Nothing Then
                'Item does not exist
                serverReply.ResultInformation = ""
                serverReply.Success = False
                serverReply.ErrorContext = New ErrorContext(String.Format("IssueEventAttachment with ID {0} not found", ID), "", "")
                Return serverReply.ToServerReplyContext
            End If
            'assign Model to Viewmodel
            ItemModel = serverReply.Model
            ' Order matters: the model is assigned first so linked tables and AfterGetItem see it,
            ' the empty property name then asks bindings to refresh every property, and Modified
            ' is cleared last so the load itself leaves the item unmodified.
            LoadLinkedTables()
            MyBase.AfterGetItem()
            MyBase.RaisePropertyChanged("")
            MyBase.Modified = False
        End If
        ' On a failed call the existing model is kept and the proxy's reply is returned unchanged.
        Return serverReply.ToServerReplyContext
    End Function
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        'Entity ViewModel Save function
        Dim serverReply = OKToSave()
        Dim proxy As IssueEventAttachmentProxy
        ' Each step runs only if the previous reply succeeded and replaces it, so the first
        ' failing reply is the one returned; OKToSave, the before hook, the proxy update and the
        ' after hook run in that order.
        If serverReply.Success Then
            serverReply = Await BeforeUpdateUserCode()
            If serverReply.Success Then
                proxy = New IssueEventAttachmentProxy
                serverReply = Await proxy.UpdateIssueEventAttachmentAsync(ItemModel, False)
                If serverReply.Success Then
                    serverReply = Await AfterUpdateUserCode()
                    If serverReply.Success Then
                        ' Modified is cleared only after the server update and AfterUpdateUserCode
                        ' both succeed, and only then is the offline mirror updated.
                        MyBase.Modified = False
                        Await UpdateLKData(proxy)
                    End If
                End If
            End If
        End If
        Return serverReply
    End Function
    Public Overloads Async Function UpdateLKData(IssueEventAttachmentProxy As IssueEventAttachmentProxy) As Task
        'Update Offline MirrorTable
        If ItemModel.WasAddedOrModified Then
            ' Added or modified rows are copied column by column into a sync model, read through
            ' the view-model properties, and sent to the mirror update; deleted rows are removed
            ' from the mirror by AttachmentID; a row with neither flag leaves the mirror
            ' untouched.
            Dim syncModel = New syncIssueEventAttachmentModel()
            With syncModel
                .AttachmentID = AttachmentID
                .IssueEventID = IssueEventID
                .AttachmentName = AttachmentName
                .MediaType = MediaType
            End With
            Await IssueEventAttachmentProxy.UpdateIssueEventAttachmentToSyncAsync(True, syncModel, False)
        ElseIf ItemModel.WasDeleted Then
            Await IssueEventAttachmentProxy.DeleteIssueEventAttachmentToSyncAsync(True, AttachmentID, False)
        End If
    End Function
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' This item has no lookups of its own, so loading only marks them done and reports
        ' success.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
    Public Async Function EnsureIssueEventID_IssueEventLKLoaded() As Task
        ' The staleness check is repeated here because repeated reads of the lookup property can
        ' queue several loads; a load that starts after the right event is cached returns without
        ' a server call.
        If m_IssueEventID_IssueEventLK Is Nothing OrElse m_IssueEventID_IssueEventLK.ID <> IssueEventID Then
            Dim proxy As New IssueEventProxy
            Dim serverReply As ServerLKModelReplyContext(Of LKIssueEventModel) = Await proxy.IssueEventLookupItemAsync(IssueEventID, False)
            ' On failure the error is shown and the cache keeps whatever it held before.
            If serverReply.Success = False Then
                DisplayErrorMessage("Lookup IssueEvent", serverReply.ErrorContext, Nothing)
            Else
                ' The new entry is cached before the notifications are raised so bindings
                ' re-reading the lookup and its display name get the new event; LookupPopulated is
                ' called last with the lookup property's name.
                m_IssueEventID_IssueEventLK = New LKIssueEventViewModel With {.LKIssueEventModel = serverReply.Model}
                RaisePropertyChanged(NameOf(IssueEventID_IssueEventLK))
                RaisePropertyChanged(NameOf(IssueEventID_DisplayName))
                LookupPopulated(NameOf(IssueEventID_IssueEventLK))
            End If
        End If
    End Function
#End Region
#Region "Workflow"
#End Region
#Region "Specific code for BlobContainer lookup"

    ''' <summary>
    ''' Cached link text for the stored file; stays Nothing until a request succeeds.
    ''' </summary>
    Private m_AttachmentURL As Object = Nothing
    Public ReadOnly Property AttachmentURL() As Object
        Get
            ' Each read while the cache is Nothing starts another background request and returns
            ' Nothing at once; the link arrives later through the change notification, and a
            ' failed request leaves the cache empty so a later read tries again.
            If m_AttachmentURL Is Nothing Then
                Task.Run(Async Function() As Task
                             ' The blob is named by the attachment's ID text inside the
                             ' IssueAttachments container, under the current customer's storage
                             ' account keyed by customer number.
                             Dim file = AttachmentID.ToString()
                             Dim strCustomerNo As String = CurrentCustomer.CustomerNo.ToString()
                             Dim proxy As New AzureBlobManagerProxy()
                             Dim container As String = "IssueAttachments"
                             Dim serverReply As ServerURIReplyContext = Await proxy.GetContainerSecureURIAsync(Tortenix.Xperios.Core.DataEnums.AzureStoreAccountEnum.Customer, strCustomerNo, container, file, 60)
                             If serverReply.Success Then
                                 m_AttachmentURL = serverReply.URI.ToString
                                 RaisePropertyChanged(NameOf(AttachmentURL))
                             End If
                         End Function)
            End If
            Return m_AttachmentURL
        End Get
    End Property
#End Region
End Class
