' Wraps a single question response record for editing and display: its row key, its category
' response and question keys, a Byte SelectedAnswer and free-text Notes. Each field getter takes
' its value from one of three sources in turn: a designer placeholder, the loaded item model, or
' the lookup view model. Each field setter writes to the model and flags the model, the item and,
' when the item is attached, the parent collection. Lookup lists come from the parent collection
' when there is one, and are otherwise loaded by the item itself. Cached helper entries turn the
' question and category response keys into read-only related values such as question text, eight
' answer texts and their points. GetItem fetches the model by ID through a proxy, and Save runs
' checks, user code and the server update, then syncs the local lookup copy.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

' ===============================================================================
' VisionObservationQuestionResponseViewModel.vb
' Module VisionObservationQuestionResponse View Model
' ===============================================================================
Public Class VisionObservationQuestionResponseViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' The parent collection supplies the shared lookup lists, the parent record card and the
    ''' parent container. When it is Nothing the item holds its own lookups and the parent
    ''' properties return Nothing.
    ''' </summary>
    Private m_ParentCollection As VisionObservationQuestionResponseViewModelCollection
    ''' <summary>
    ''' The constructor assigns this property before anything else. Every later step of
    ''' construction, including the vmList add and ViewModelInitialisation, therefore already sees
    ''' the collection, and so does the base class through ParentListCollection.
    ''' </summary>
    Public Property ParentCollection As VisionObservationQuestionResponseViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As VisionObservationQuestionResponseViewModelCollection)
            ' The base class keeps its own reference to the parent list. It is kept the same as
            ' this property so both see one collection. Both steps run only when the value
            ' actually changes.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                ' The notification for this property is raised by name here, before the base
                ' reference on the next line is assigned.
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    ' =================================================================================
    ' VisionObservationQuestionResponseModel
    ' =================================================================================

    Public Property ItemModel As VisionObservationQuestionResponseModel
        Get
            ' ItemModel has no storage of its own. It is a typed view over the base class's
            ' ItemModelBase, so assigning either one changes what both return.
            Return MyBase.ItemModelBase
        End Get
        Set(value As VisionObservationQuestionResponseModel)
            ' No change notification is raised on this path. A caller that replaces the model must
            ' raise it, as GetItem does with an empty property name after a load.
            MyBase.ItemModelBase = value
        End Set
    End Property


    ' =================================================================================
    ' VisionObservationQuestionResponseModel Property declarations
    ' =================================================================================

    <VSEditor("tblVisionObservationQuestionResponse", "VisionObservationQuestionResponse")>
    Public Property VisionObservationQuestionResponse As Guid
        Get
            ' Values are read in a fixed order: a fixed placeholder in the designer, then the
            ' loaded item model, then the lookup view model, then Nothing. For a Guid, Nothing is
            ' Guid.Empty.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.VisionObservationQuestionResponse
            ' For the row key, the lookup fallback reads the column named "ID". The other fields
            ' read a column with their own name. For example, VisionObservationCategoryResponse
            ' reads "VisionObservationCategoryResponse".
            If Me.LKVisionObservationQuestionResponseViewModel IsNot Nothing Then Return Me.LKVisionObservationQuestionResponseViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)
            ' Setters read and write ItemModel without a null check, so they need a loaded or
            ' assigned model.
            Dim OrigValue = Me.ItemModel.VisionObservationQuestionResponse
            ' Only the PropertyChanged event depends on ChangePropertyValue's result. The marking
            ' steps that follow run on every assignment, whether or not the value differed.
            If ChangePropertyValue(Me.ItemModel.VisionObservationQuestionResponse, value, "VisionObservationQuestionResponse") Then RaisePropertyChanged("VisionObservationQuestionResponse")
            ' The record is flagged as modified even when ChangePropertyValue reports no change.
            ' Assigning the same value still marks it for saving.
            Me.ItemModel.MarkAsModified()
            ' Only an attached item marks its parent collection. A detached item marks only
            ' itself.
            If Me.Attached Then Me.ParentCollection.Modified = True
            ' Me.Modified is set whether or not the item is attached. Only the parent collection's
            ' flag depends on Attached.
            Me.Modified = True
            ' OrigValue is captured before the change, so PropertyModified receives the value as
            ' it was before this assignment.
            Me.PropertyModified("VisionObservationQuestionResponse", OrigValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Label text is worked out again on every read and nothing is cached. A changed user label or
    ''' shared text therefore appears the next time a binding reads the property.
    ''' </summary>
    Public ReadOnly Property VisionObservationQuestionResponse_Label As String
        Get
            ' When UserGetLabelDsc returns True, whatever it leaves in sLabel is returned as the
            ' label. When it returns False, the shared text replaces the empty start value.
            Dim sLabel As String = ""
            ' A label from the user's settings takes precedence. Otherwise the shared text for the
            ' key is used, with the English text as its default.
            If Not UserGetLabelDsc("VisionObservationQuestionResponse", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("VisionObservationQuestionResponse", "Vision Observation Question Response")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestionResponse_Visible As Boolean
        Get
            ' Current hides the field and Personalised shows it. Standard shows it in every view
            ' mode, and any other result hides it.
            Select Case UserCodeCheckVisibility("VisionObservationQuestionResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' The inner Select on ViewMode is where per-field rules for lookup view are
                    ' placed. For this field both branches return True. Notes, by contrast, hides
                    ' an empty value in lookup view.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestionResponse_ToolTip As String
        Get
            ' A user-defined tooltip takes precedence. An empty one falls back to the fixed
            ' prompt.
            Dim sToolTip As String = UserDefinedToolTip("VisionObservationQuestionResponse")
            ' The comparison with "" is also True when UserDefinedToolTip returns Nothing, so both
            ' an empty result and a missing tooltip fall back to the fixed prompt.
            If sToolTip = "" Then sToolTip = "Enter VisionObservationQuestionResponse"
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' This is the key of the category response the record belongs to.
    ''' VisionObservationCategoryResponse_VisionObservationCategoryResponseLK compares its cached
    ''' entry's ID against this value on every read to decide whether to search again.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestionResponse", "VisionObservationCategoryResponse")>
    Public Property VisionObservationCategoryResponse As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.VisionObservationCategoryResponse
            ' Unlike the row key, this fallback reads the lookup column with the same name as the
            ' property.
            If Me.LKVisionObservationQuestionResponseViewModel IsNot Nothing Then Return Me.LKVisionObservationQuestionResponseViewModel.GetValue(Of Guid)("VisionObservationCategoryResponse")
            Return Nothing
        End Get
        Set(value As Guid)
            ' Changing this key does not clear the cached category response entry. The helper
            ' getter sees that the ID no longer matches on its next read and searches the list
            ' again. For example, a change from key A to key B makes the next DisplayName read
            ' find B's entry.
            Dim OrigValue = Me.ItemModel.VisionObservationCategoryResponse
            If ChangePropertyValue(Me.ItemModel.VisionObservationCategoryResponse, value, "VisionObservationCategoryResponse") Then RaisePropertyChanged("VisionObservationCategoryResponse")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("VisionObservationCategoryResponse", OrigValue, True)
        End Set
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationCategoryResponse", sLabel) Then
                ' Example: with no stored user label, the text for key
                ' VisionObservationCategoryResponse is looked up, and "Vision Observation Category
                ' Response" is used when no shared text exists for that key.
                sLabel = EnsembleViewModel.GetTextString("VisionObservationCategoryResponse", "Vision Observation Category Response")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_Visible As Boolean
        Get
            ' Visibility is asked for on every read with the plain field name. Nested related
            ' fields further down use the qualified name joined by an underscore.
            Select Case UserCodeCheckVisibility("VisionObservationCategoryResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("VisionObservationCategoryResponse")
            ' Example: with no user tooltip, the prompt reads "Enter
            ' VisionObservationCategoryResponse". This is the raw field name without spaces,
            ' unlike the spaced default in the label.
            If sToolTip = "" Then sToolTip = "Enter VisionObservationCategoryResponse"
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' This is the key of the question being answered.
    ''' VisionObservationQuestion_VisionObservationQuestionLK turns it into the lookup row that
    ''' supplies the question text, the answer texts, the points and the archive flag.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestionResponse", "VisionObservationQuestion")>
    Public Property VisionObservationQuestion As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.VisionObservationQuestion
            ' When there is no model, the value comes from the lookup view model's
            ' VisionObservationQuestion column. InitLookupViewModel supplies an empty lookup
            ' model, so a read before any data arrives still has an object to read.
            If Me.LKVisionObservationQuestionResponseViewModel IsNot Nothing Then Return Me.LKVisionObservationQuestionResponseViewModel.GetValue(Of Guid)("VisionObservationQuestion")
            Return Nothing
        End Get
        Set(value As Guid)
            ' Changing the question does not touch SelectedAnswer. The stored answer keeps its
            ' number even if the new question's answer slots differ.
            Dim OrigValue = Me.ItemModel.VisionObservationQuestion
            If ChangePropertyValue(Me.ItemModel.VisionObservationQuestion, value, "VisionObservationQuestion") Then RaisePropertyChanged("VisionObservationQuestion")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("VisionObservationQuestion", OrigValue, True)
        End Set
    End Property
    Public ReadOnly Property VisionObservationQuestion_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("VisionObservationQuestion", "Vision Observation Question")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("VisionObservationQuestion")
            If sToolTip = "" Then sToolTip = "Enter VisionObservationQuestion"
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' SelectedAnswer is a Byte, so its range is 0 to 255. Nothing in this class checks it against
    ''' the eight answer slots or against their points.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestionResponse", "SelectedAnswer")>
    Public Property SelectedAnswer As Byte
        Get
            ' The design-time value is 1. When neither a model nor a lookup is present, Nothing
            ' converts to 0 for a Byte.
            If Bootstrapper.isDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.SelectedAnswer
            ' The lookup fallback is read as a Byte, matching the model's type, so no conversion
            ' is needed when the value is returned.
            If Me.LKVisionObservationQuestionResponseViewModel IsNot Nothing Then Return Me.LKVisionObservationQuestionResponseViewModel.GetValue(Of Byte)("SelectedAnswer")
            Return Nothing
        End Get
        Set(value As Byte)
            ' No range or membership check is made before storing. Any Byte value, 0 included, is
            ' written and flagged as modified.
            Dim OrigValue = Me.ItemModel.SelectedAnswer
            If ChangePropertyValue(Me.ItemModel.SelectedAnswer, value, "SelectedAnswer") Then RaisePropertyChanged("SelectedAnswer")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("SelectedAnswer", OrigValue, True)
        End Set
    End Property
    Public ReadOnly Property SelectedAnswer_Label As String
        Get
            Dim sLabel As String = ""
            ' The label key and the field name are the same here. A user label stored for
            ' "SelectedAnswer" therefore replaces "Selected Answer" on every screen that reads
            ' this property.
            If Not UserGetLabelDsc("SelectedAnswer", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("SelectedAnswer", "Selected Answer")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property SelectedAnswer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SelectedAnswer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SelectedAnswer_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("SelectedAnswer")
            ' Example: an empty or missing user tooltip gives "Enter SelectedAnswer".
            If sToolTip = "" Then sToolTip = "Enter SelectedAnswer"
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=4000 is carried only on the attribute. The setter below neither trims nor rejects
    ''' longer text, so any limit is enforced wherever the attribute is read.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestionResponse", "Notes", MaxLength:=4000)>
    Public Property Notes As String
        Get
            ' The designer sees a fixed sample string, so layouts show filled text instead of an
            ' empty box.
            If Bootstrapper.isDesignMode Then Return "(Notes Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.Notes
            If Me.LKVisionObservationQuestionResponseViewModel IsNot Nothing Then Return Me.LKVisionObservationQuestionResponseViewModel.GetValue(Of String)("Notes")
            ' Nothing is returned when there is neither a model nor a lookup. Notes_Visible treats
            ' that the same as an empty note.
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored and nothing is flagged. Notes can be emptied only by
            ' assigning "".
            If value IsNot Nothing Then
                ' OrigValue can be Nothing when the model had no notes yet, so PropertyModified
                ' may receive Nothing as the old value.
                Dim OrigValue = Me.ItemModel.Notes
                If ChangePropertyValue(Me.ItemModel.Notes, value, "Notes") Then RaisePropertyChanged("Notes")
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Notes", OrigValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Notes_Label As String
        Get
            Dim sLabel As String = ""
            ' Notes uses "Notes" as both the user label key and the shared text key. Its default
            ' text is also "Notes", so the label never differs from the field name unless a user
            ' or shared text overrides it.
            If Not UserGetLabelDsc("Notes", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            ' Visibility for Notes depends on the value as well as the user setting, but only when
            ' the setting is Standard and the view is lookup.
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            ' In lookup view an empty note is hidden. In VB an = comparison with
                            ' "" is also True for Nothing, so a missing note is hidden too.
                            If Me.Notes = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("Notes")
            ' Example: with no user tooltip, the prompt reads "Enter Notes".
            If sToolTip = "" Then sToolTip = "Enter Notes"
            Return sToolTip
        End Get
    End Property


    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user-stored size takes precedence. Otherwise the form opens at 800 by
            ' 350.
            If MyBase.UserGetFormWidth > 0 Then Return MyBase.UserGetFormWidth()
            ' When the stored width is positive, UserGetFormWidth is called twice: once for the
            ' test and once for the result. A stored 1024 returns 1024, while a stored 0 or -1
            ' returns 800.
            Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' The same rule applies to height. A stored 500 is used, and anything not above zero
            ' gives 350.
            If MyBase.UserGetFormHeight > 0 Then Return MyBase.UserGetFormHeight()
            Return 350
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKVisionObservationQuestionResponseViewModel)

    ''' <summary>
    ''' This is a typed view of the base class's LKViewModel, which InitLookupViewModel sets to an
    ''' empty lookup view model. The field getters read from it only when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKVisionObservationQuestionResponseViewModel As LKVisionObservationQuestionResponseViewModel
        Get
            Return MyBase.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Both parent properties pass through the collection, so a standalone item has no record card
    ''' and no container. The shortcuts in the lookup helper getters depend on this record card.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            ' This returns Nothing for a standalone item, as the record card property does.
            ' Callers must handle Nothing here unless the item was built with a collection.
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

#Region "Linked Table Properties"

    ''' <summary>
    ''' When Attach is True, ParentCollection must not be Nothing, because this item is added to its
    ''' vmList. Attached is set before ViewModelInitialisation, so initialisation already sees the
    ''' final attachment state.
    ''' </summary>
    Public Sub New(ParentCollection As VisionObservationQuestionResponseViewModelCollection, Attach As Boolean)
        ' Assigning through the property also sets the base class's ParentListCollection, so the
        ' base refers to the same collection before Attached is set.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        ' The item joins the collection's vmList during construction. It is already in the list
        ' before ViewModelInitialisation runs and before the caller receives it.
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' The tab is reset to the first one. The menu and toolbar are built only outside the designer.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        MyBase.SelectedTabIndex = 0

        ' ItemTypeDsc is set to the same fixed text on every instance, the designer instance
        ' included.
        ItemTypeDsc = "VisionObservationQuestionResponses"

        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

    ''' <summary>
    ''' The body is empty. GetItem still calls it after every successful load, so code added here
    ''' runs once per loaded model, after ItemModel is replaced and before AfterGetItem.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        ' Custom code to load linked tables.
    End Sub

    ''' <summary>
    ''' The lookup view model starts with an empty model, so reads that fall back to it have an
    ''' object to read from before any data arrives.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim ItemViewModel = New LKVisionObservationQuestionResponseViewModel
        ItemViewModel.LKVisionObservationQuestionResponseModel = New LKVisionObservationQuestionResponseModel
        ' The base class holds this lookup view model.
        ' LKVisionObservationQuestionResponseViewModel reads it back, and the field getters fall
        ' back to it.
        MyBase.LKViewModel = ItemViewModel
    End Sub

#Region "Lookup Properties"

    ''' <summary>
    ''' With a parent collection, the collection's shared list is returned and the local field is
    ''' not read. The local field serves a standalone item, and LoadLookups fills it only when there
    ''' is no parent collection, as GetItem arranges.
    ''' </summary>
    Public Property VisionObservationCategoryResponseLK As List(Of LKVisionObservationCategoryResponseViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then Return Me.ParentCollection.VisionObservationCategoryResponseLK
            ' This field is read only when the item has no parent collection. With a collection,
            ' the collection's list is returned, even if LoadLookups was called directly on this
            ' item.
            Return m_VisionObservationCategoryResponseLK
        End Get
        Set(value As List(Of LKVisionObservationCategoryResponseViewModel))
            ' The notification uses the foreign-key property name, so bindings on
            ' VisionObservationCategoryResponse re-read against the new list.
            If ChangePropertyValue(m_VisionObservationCategoryResponseLK, value, "") Then RaisePropertyChanged("VisionObservationCategoryResponse")
        End Set
    End Property
    ''' <summary>
    ''' A list supplied by GetAvailableLK takes precedence. Otherwise only entries with Archive =
    ''' False are offered. Nothing is returned while the lookup list is not loaded.
    ''' </summary>
    Public ReadOnly Property AvailableVisionObservationCategoryResponseLK As List(Of LKVisionObservationCategoryResponseViewModel)
        Get
            ' GetAvailableLK is asked for a list of this lookup type first. When it returns one,
            ' the Archive filter below is not applied.
            Dim AvailableLK = GetAvailableLK(Of LKVisionObservationCategoryResponseViewModel)()
            ' ToList copies the sequence into a new list on each read. Adding to or removing from
            ' the returned list does not change the source.
            If AvailableLK IsNot Nothing Then Return AvailableLK.ToList
            If VisionObservationCategoryResponseLK Is Nothing Then Return Nothing
            ' Example: a loaded list of three entries with one archived gives a new list of two.
            ' The filter runs on every read, so a changed Archive flag shows up the next time the
            ' property is read, with no cache to clear.
            Return (From x In VisionObservationCategoryResponseLK Where (x.Archive = False)).ToList
        End Get
    End Property

    ''' <summary>
    ''' This is the item's own category response list for standalone use. The setter always writes
    ''' it, but the getter ignores it while a parent collection is set.
    ''' </summary>
    Private m_VisionObservationCategoryResponseLK As List(Of LKVisionObservationCategoryResponseViewModel)

    Public Property VisionObservationQuestionLK As List(Of LKVisionObservationQuestionViewModel)
        Get
            ' With a parent collection, the question list is shared by every item in it. A refresh
            ' of the collection's list is seen by all of them on their next read.
            If Me.ParentCollection IsNot Nothing Then Return Me.ParentCollection.VisionObservationQuestionLK
            Return m_VisionObservationQuestionLK
        End Get
        Set(value As List(Of LKVisionObservationQuestionViewModel))
            ' The notification names VisionObservationQuestion, not this list. Bindings on the
            ' question key, and anything computed from it, are told to re-read once the list is
            ' replaced.
            If ChangePropertyValue(m_VisionObservationQuestionLK, value, "") Then RaisePropertyChanged("VisionObservationQuestion")
        End Set
    End Property
    ''' <summary>
    ''' A list supplied by GetAvailableLK takes precedence. Otherwise only questions with Archive =
    ''' False are offered. Nothing is returned until the lookup list is loaded.
    ''' </summary>
    Public ReadOnly Property AvailableVisionObservationQuestionLK As List(Of LKVisionObservationQuestionViewModel)
        Get
            ' An override list from GetAvailableLK takes precedence, so archived questions appear
            ' in the choices only if that list includes them.
            Dim AvailableLK = GetAvailableLK(Of LKVisionObservationQuestionViewModel)()
            If AvailableLK IsNot Nothing Then Return AvailableLK.ToList
            If VisionObservationQuestionLK Is Nothing Then Return Nothing
            ' Example: with questions Q1 (Archive False) and Q2 (Archive True), only Q1 is
            ' offered. A record that already refers to Q2 still resolves through the helper, which
            ' searches the full list.
            Return (From x In VisionObservationQuestionLK Where (x.Archive = False)).ToList
        End Get
    End Property

    ''' <summary>
    ''' This is the item's own question list, read only when there is no parent collection.
    ''' LoadLookups fills it.
    ''' </summary>
    Private m_VisionObservationQuestionLK As List(Of LKVisionObservationQuestionViewModel)


#End Region


#End Region

#Region "Lookup Helper Properties"

    ''' <summary>
    ''' This is the cached category response entry behind the helper property. It stays valid while
    ''' its ID matches VisionObservationCategoryResponse and is replaced on the first read after the
    ''' key changes.
    ''' </summary>
    Private m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK As LKVisionObservationCategoryResponseViewModel
    Public Property VisionObservationCategoryResponse_VisionObservationCategoryResponseLK As LKVisionObservationCategoryResponseViewModel
        Get
            ' When the parent record card is exactly the category response view model, this
            ' returns that card's own lookup entry and skips the list search. The check uses
            ' GetType Is, so a subclass of that type does not qualify.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VisionObservationCategoryResponseViewModel) Then Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, VisionObservationCategoryResponseViewModel).LKVisionObservationCategoryResponseViewModel
            ' Nothing is returned while the list this item would search has not been loaded. That
            ' is the collection's list when there is one, and the item's own list otherwise.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.VisionObservationCategoryResponseLK Is Nothing Then Return Nothing
            If Me.ParentCollection Is Nothing AndAlso Me.VisionObservationCategoryResponseLK Is Nothing Then Return Nothing
            ' The found entry is cached. The list is searched again only when the cache is empty
            ' or its ID no longer matches the current foreign key. The search is linear and the
            ' first entry with a matching ID wins.
            If m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK Is Nothing OrElse m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK.ID <> Me.VisionObservationCategoryResponse Then
                ' The cache is cleared before searching. When no entry matches the key, the getter
                ' returns Nothing instead of a stale entry. Example: if the key changes from A to
                ' B and B is not in the list, the next read returns Nothing.
                m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK = Nothing
                If Me.ParentCollection IsNot Nothing Then
                    ' The collection's list is searched here, matching what the
                    ' VisionObservationCategoryResponseLK getter returns when a collection is
                    ' present.
                    For Each item In Me.ParentCollection.VisionObservationCategoryResponseLK
                        If item.ID = Me.VisionObservationCategoryResponse Then
                            m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK = item
                            Exit For
                        End If
                    Next
                Else
                    ' On the standalone path, the property getter returns the item's own field,
                    ' because ParentCollection is Nothing on this path.
                    For Each item In Me.VisionObservationCategoryResponseLK
                        If item.ID = Me.VisionObservationCategoryResponse Then
                            m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            ' When the record card shortcut applies, this field is neither read nor written, so
            ' the cache can hold an older entry from before the card was attached.
            Return m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK
        End Get
        Set(value As LKVisionObservationCategoryResponseViewModel)
            m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK = value
            ' Setting Nothing clears the cached entry but leaves the stored ID as it is. Setting
            ' an entry with a different ID writes the ID through the property setter, and that
            ' setter flags the record as modified.
            If m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK IsNot Nothing AndAlso Me.VisionObservationCategoryResponse <> m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK.ID Then
                ' This assignment goes through the key's setter, which raises the change and
                ' PropertyModified. On the next read the cached entry's ID equals the key, so no
                ' search runs.
                Me.VisionObservationCategoryResponse = m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK.ID
                ' Attached items mark their collection here and detached items mark themselves.
                ' The key setter on the line above has already set Me.Modified in both cases.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing is returned when no category response entry matches the current ID or the list is
    ''' not loaded.
    ''' </summary>
    Public ReadOnly Property VisionObservationCategoryResponse_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Reading the helper searches the list only when the cached entry is missing or its ID
            ' differs from the key. Repeated reads with an unchanged key reuse the cache.
            Dim LK = Me.VisionObservationCategoryResponse_VisionObservationCategoryResponseLK
            If LK Is Nothing Then Return Nothing
            Return LK.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the category response table, because this value comes from the related
    ''' category response row and not from this record.
    ''' </summary>
    <VSEditor("tblVisionObservationCategoryResponse", "VisionObservationCategory")>
    Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationCategory As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.VisionObservationCategoryResponse_VisionObservationCategoryResponseLK
            ' Nothing here is Guid.Empty, so a missing entry and an empty key read the same.
            If LK Is Nothing Then Return Nothing
            ' This is read-only. Changing the category on the related row is not possible through
            ' this view model.
            Return LK.VisionObservationCategory
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationCategory_Label As String
        Get
            Dim sLabel As String = ""
            ' The user label key is qualified with the owning field. The shared text key is not,
            ' so it shares its text with other screens that use the bare name.
            If Not UserGetLabelDsc("VisionObservationCategoryResponse_VisionObservationCategory", sLabel) Then
                ' Example: with no user label stored under the qualified key, the shared text for
                ' "VisionObservationCategory" is used, defaulting to "Vision Observation
                ' Category". The question helper's category label further down uses the same
                ' shared key.
                sLabel = EnsembleViewModel.GetTextString("VisionObservationCategory", "Vision Observation Category")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategoryResponse_VisionObservationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationCategoryResponse", "VisionObservationSectionResponse")>
    Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationSectionResponse As Nullable(Of Guid)
        Get
            ' The designer placeholder is wrapped as a Nullable with a value, so HasValue is True
            ' in the designer.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.VisionObservationCategoryResponse_VisionObservationCategoryResponseLK
            ' For Nullable(Of Guid), Nothing is "no value". The visibility check below relies on
            ' this to hide the field in lookup view.
            If LK Is Nothing Then Return Nothing
            ' The entry's own value is passed through unchanged. A category response with no
            ' section response gives a Nullable without a value, the same as a missing entry.
            Return LK.VisionObservationSectionResponse
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationSectionResponse_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationCategoryResponse_VisionObservationSectionResponse", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("VisionObservationSectionResponse", "Vision Observation Section Response")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationSectionResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategoryResponse_VisionObservationSectionResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            ' In lookup view the field is hidden when the category response has no
                            ' section response or could not be found.
                            If Not Me.VisionObservationCategoryResponse_VisionObservationSectionResponse.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The count is read from the related category response row. Editing SelectedAnswer here does
    ''' not change it on this item.
    ''' </summary>
    <VSEditor("tblVisionObservationCategoryResponse", "NoOfQuestionsAnswered")>
    Public ReadOnly Property VisionObservationCategoryResponse_NoOfQuestionsAnswered As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK = Me.VisionObservationCategoryResponse_VisionObservationCategoryResponseLK
            ' Nothing converts to 0 for a Byte, so a missing entry reads as zero questions
            ' answered.
            If LK Is Nothing Then Return Nothing
            ' Because the type is Byte, the count is between 0 and 255.
            Return LK.NoOfQuestionsAnswered
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_NoOfQuestionsAnswered_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationCategoryResponse_NoOfQuestionsAnswered", sLabel) Then
                ' The shared text key is the bare column name, and its default text is "No Of
                ' Questions Answered".
                sLabel = EnsembleViewModel.GetTextString("NoOfQuestionsAnswered", "No Of Questions Answered")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_NoOfQuestionsAnswered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategoryResponse_NoOfQuestionsAnswered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Private m_VisionObservationQuestion_VisionObservationQuestionLK As LKVisionObservationQuestionViewModel
    ''' <summary>
    ''' Each question-derived property below reads through this helper, so one search serves the
    ''' description, the answers, the points and the archive flag.
    ''' </summary>
    Public Property VisionObservationQuestion_VisionObservationQuestionLK As LKVisionObservationQuestionViewModel
        Get
            ' When the parent record card is exactly the question view model, this returns that
            ' card's own lookup entry and skips the list search. The check uses GetType Is, so
            ' subclasses do not match.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VisionObservationQuestionViewModel) Then Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, VisionObservationQuestionViewModel).LKVisionObservationQuestionViewModel
            ' The early exits run before the cache is checked. While the list is not loaded, a
            ' previously cached question is not returned.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.VisionObservationQuestionLK Is Nothing Then Return Nothing
            If Me.ParentCollection Is Nothing AndAlso Me.VisionObservationQuestionLK Is Nothing Then Return Nothing
            ' The found entry is cached. The list is searched again only when the cache is empty
            ' or its ID differs from VisionObservationQuestion. The first matching entry wins.
            If m_VisionObservationQuestion_VisionObservationQuestionLK Is Nothing OrElse m_VisionObservationQuestion_VisionObservationQuestionLK.ID <> Me.VisionObservationQuestion Then
                ' Clearing first means an unmatched question key yields Nothing. Every derived
                ' property then falls back to its own Nothing value: "" for text, 0 for numbers
                ' and False for Archive.
                m_VisionObservationQuestion_VisionObservationQuestionLK = Nothing
                If Me.ParentCollection IsNot Nothing Then
                    ' This is a linear search over the shared list that stops at the first entry
                    ' with a matching ID.
                    For Each item In Me.ParentCollection.VisionObservationQuestionLK
                        If item.ID = Me.VisionObservationQuestion Then
                            m_VisionObservationQuestion_VisionObservationQuestionLK = item
                            Exit For
                        End If
                    Next
                Else
                    ' This is the standalone search over the item's own list, reached only when
                    ' the list is already known to be loaded.
                    For Each item In Me.VisionObservationQuestionLK
                        If item.ID = Me.VisionObservationQuestion Then
                            m_VisionObservationQuestion_VisionObservationQuestionLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            ' The cached entry is the object held in the list, not a copy made here, so a
            ' refreshed list only reaches this property once the key changes or the cache is set
            ' again.
            Return m_VisionObservationQuestion_VisionObservationQuestionLK
        End Get
        Set(value As LKVisionObservationQuestionViewModel)
            m_VisionObservationQuestion_VisionObservationQuestionLK = value
            ' Setting Nothing clears only the cache and leaves the stored question ID. A new entry
            ' writes its ID through the property setter, which marks the record modified.
            If m_VisionObservationQuestion_VisionObservationQuestionLK IsNot Nothing AndAlso Me.VisionObservationQuestion <> m_VisionObservationQuestion_VisionObservationQuestionLK.ID Then
                ' Choosing a question entry writes its ID through the key setter, so the record is
                ' marked modified and bindings on VisionObservationQuestion are notified.
                Me.VisionObservationQuestion = m_VisionObservationQuestion_VisionObservationQuestionLK.ID
                ' This marking runs only when the chosen entry's ID differs from the stored key.
                ' Choosing the question that is already set marks nothing.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing is returned when no question entry matches the current question ID or the list is
    ''' not loaded.
    ''' </summary>
    Public ReadOnly Property VisionObservationQuestion_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' The display name is read from the resolved question entry. A question key with no
            ' matching entry shows Nothing instead of the raw key.
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            Return LK.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=512 describes the column on the question table. The property is read-only here,
    ''' so nothing is written back to it.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "VisionObservationQuestionDsc", MaxLength:=512)>
    Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(VisionObservationQuestionDsc Value)"
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            Return LK.VisionObservationQuestionDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionDsc_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_VisionObservationQuestionDsc", sLabel) Then
                ' The qualified user key is
                ' "VisionObservationQuestion_VisionObservationQuestionDsc". Without a user label,
                ' the shared key "VisionObservationQuestionDsc" defaults to "Vision Observation
                ' Question", the same text as the question key's own default label.
                sLabel = EnsembleViewModel.GetTextString("VisionObservationQuestionDsc", "Vision Observation Question")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_VisionObservationQuestionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            ' Hidden in lookup view when the text is Nothing or "", because VB's =
                            ' treats both as equal to "".
                            If Me.VisionObservationQuestion_VisionObservationQuestionDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "VisionObservationQuestionNo")>
    Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionNo As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' The question number comes from the question entry and is a Byte. A missing entry
            ' reads as 0.
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            Return LK.VisionObservationQuestionNo
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionNo_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_VisionObservationQuestionNo", sLabel) Then
                ' Example: with no user label, the text is "Vision Observation Question No" under
                ' the shared key "VisionObservationQuestionNo".
                sLabel = EnsembleViewModel.GetTextString("VisionObservationQuestionNo", "Vision Observation Question No")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_VisionObservationQuestionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "VisionObservationCategory")>
    Public ReadOnly Property VisionObservationQuestion_VisionObservationCategory As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            ' This is the category of the question itself. It is read separately from
            ' VisionObservationCategoryResponse_VisionObservationCategory, which comes from the
            ' category response row, and nothing here compares the two.
            Return LK.VisionObservationCategory
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_VisionObservationCategory_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_VisionObservationCategory", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("VisionObservationCategory", "Vision Observation Category")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_VisionObservationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_VisionObservationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The explanation text can be up to 4000 characters by its attribute. It is only read, never
    ''' edited, through this view model.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "QuestionExplanation", MaxLength:=4000)>
    Public ReadOnly Property VisionObservationQuestion_QuestionExplanation As String
        Get
            If Bootstrapper.isDesignMode Then Return "(QuestionExplanation Value)"
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            Return LK.QuestionExplanation
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_QuestionExplanation_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_QuestionExplanation", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("QuestionExplanation", "Question Explanation")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_QuestionExplanation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_QuestionExplanation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            ' In lookup view, a question with no explanation text has this field
                            ' hidden, using the same "" test that also matches Nothing.
                            If Me.VisionObservationQuestion_QuestionExplanation = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Answer1 to Answer8 are eight fixed slots, each read straight from the question entry. Each
    ''' Visible property hides an empty slot in lookup view.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer1", MaxLength:=512)>
    Public ReadOnly Property VisionObservationQuestion_Answer1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Answer1 Value)"
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            Return LK.Answer1
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer1_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer1", sLabel) Then
                ' Each answer label defaults to "Answer" plus its number, for example "Answer 1",
                ' under the shared key "Answer1".
                sLabel = EnsembleViewModel.GetTextString("Answer1", "Answer 1")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            ' Each answer text is hidden in lookup view when it is empty or
                            ' Nothing. The same rule applies to the answer slots that follow.
                            If Me.VisionObservationQuestion_Answer1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer2", MaxLength:=512)>
    Public ReadOnly Property VisionObservationQuestion_Answer2 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Answer2 Value)"
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            ' As with Answer1, a missing question entry gives Nothing. In lookup view that hides
            ' the slot as if the answer were empty.
            Return LK.Answer2
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer2_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer2", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer2", "Answer 2")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            If Me.VisionObservationQuestion_Answer2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer3", MaxLength:=512)>
    Public ReadOnly Property VisionObservationQuestion_Answer3 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Answer3 Value)"
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            Return LK.Answer3
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer3_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer3", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer3", "Answer 3")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            If Me.VisionObservationQuestion_Answer3 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer4", MaxLength:=512)>
    Public ReadOnly Property VisionObservationQuestion_Answer4 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Answer4 Value)"
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            ' Answer4 follows the same read path as the other slots. Only the column read from the
            ' entry differs.
            Return LK.Answer4
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer4_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer4", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer4", "Answer 4")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            If Me.VisionObservationQuestion_Answer4 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer5", MaxLength:=512)>
    Public ReadOnly Property VisionObservationQuestion_Answer5 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Answer5 Value)"
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            Return LK.Answer5
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer5_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer5", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer5", "Answer 5")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            If Me.VisionObservationQuestion_Answer5 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer6", MaxLength:=512)>
    Public ReadOnly Property VisionObservationQuestion_Answer6 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Answer6 Value)"
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            ' If the question entry is missing, every answer slot reads Nothing at once, so all
            ' eight are hidden together in lookup view.
            Return LK.Answer6
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer6_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer6", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer6", "Answer 6")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            If Me.VisionObservationQuestion_Answer6 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer7", MaxLength:=512)>
    Public ReadOnly Property VisionObservationQuestion_Answer7 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Answer7 Value)"
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            Return LK.Answer7
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer7_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer7", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer7", "Answer 7")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            If Me.VisionObservationQuestion_Answer7 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer8", MaxLength:=512)>
    Public ReadOnly Property VisionObservationQuestion_Answer8 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Answer8 Value)"
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            ' Answer8 is the last text slot. The points slots that follow pair with these texts by
            ' number.
            Return LK.Answer8
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer8_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer8", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer8", "Answer 8")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            If Me.VisionObservationQuestion_Answer8 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each AnswerNPoints slot pairs with AnswerN by number. Nothing in this class sums the points
    ''' or picks the slot that matches SelectedAnswer.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer1Points")>
    Public ReadOnly Property VisionObservationQuestion_Answer1Points As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            ' Nothing converts to 0 for a Byte, so a missing question reads as 0 points, the same
            ' as a stored 0. The other points slots behave the same way.
            If LK Is Nothing Then Return Nothing
            Return LK.Answer1Points
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer1Points_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer1Points", sLabel) Then
                ' With no user label, the default text is "Answer 1Points", as written in the
                ' second argument.
                sLabel = EnsembleViewModel.GetTextString("Answer1Points", "Answer 1Points")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike the answer texts, points are shown in lookup view even when 0, because the Byte value
    ''' is not tested.
    ''' </summary>
    Public ReadOnly Property VisionObservationQuestion_Answer1Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer1Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer2Points")>
    Public ReadOnly Property VisionObservationQuestion_Answer2Points As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            ' Points are Bytes, so each slot is between 0 and 255.
            Return LK.Answer2Points
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer2Points_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer2Points", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer2Points", "Answer 2Points")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer2Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer2Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer3Points")>
    Public ReadOnly Property VisionObservationQuestion_Answer3Points As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            Return LK.Answer3Points
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer3Points_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer3Points", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer3Points", "Answer 3Points")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer3Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer3Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer4Points")>
    Public ReadOnly Property VisionObservationQuestion_Answer4Points As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            ' The fourth points slot follows the same pattern: 0 when the question cannot be
            ' resolved.
            Return LK.Answer4Points
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer4Points_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer4Points", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer4Points", "Answer 4Points")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer4Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer4Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer5Points")>
    Public ReadOnly Property VisionObservationQuestion_Answer5Points As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            Return LK.Answer5Points
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer5Points_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer5Points", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer5Points", "Answer 5Points")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer5Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer5Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer6Points")>
    Public ReadOnly Property VisionObservationQuestion_Answer6Points As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            ' Points for slot 6 are read from the same cached question entry as Answer6, so the
            ' text and points always come from one row.
            Return LK.Answer6Points
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer6Points_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer6Points", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer6Points", "Answer 6Points")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer6Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer6Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer7Points")>
    Public ReadOnly Property VisionObservationQuestion_Answer7Points As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            Return LK.Answer7Points
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer7Points_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer7Points", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer7Points", "Answer 7Points")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer7Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer7Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationQuestion", "Answer8Points")>
    Public ReadOnly Property VisionObservationQuestion_Answer8Points As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            If LK Is Nothing Then Return Nothing
            ' The last points slot. Eight text slots and eight points slots are exposed, and there
            ' is no slot beyond 8.
            Return LK.Answer8Points
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer8Points_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Answer8Points", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Answer8Points", "Answer 8Points")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Answer8Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer8Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the question entry's archive flag. The Available lists use the same flag to remove
    ''' archived questions from the choices. An already chosen archived question still resolves
    ''' here, because the helper searches the full list.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Archive")>
    Public ReadOnly Property VisionObservationQuestion_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim LK = Me.VisionObservationQuestion_VisionObservationQuestionLK
            ' Nothing converts to False, so a missing question reads as not archived.
            If LK Is Nothing Then Return Nothing
            ' The flag is shown as stored, and nothing here blocks editing a response whose
            ' question is archived.
            Return LK.Archive
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Archive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestion_Archive", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Current
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Personalised
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Lookup
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The designer instance is attached to a new empty collection and given an empty model.
    ''' Setters therefore have a model, and the parent properties have a collection.
    ''' </summary>
    Public Shared ReadOnly Property VisionObservationQuestionResponseViewModel_DesignMode As VisionObservationQuestionResponseViewModel
        Get

            ' Passing True adds the new instance to the new collection's vmList, so the designer
            ' sees an attached item whose parent properties read through that collection.
            Dim ItemViewModel = New VisionObservationQuestionResponseViewModel(New VisionObservationQuestionResponseViewModelCollection, True)
            Dim ItemModel = New VisionObservationQuestionResponseModel
            ' The model is assigned to ItemModelBase directly, and ItemModel reads the same
            ' storage, so setters used in the designer find a model.
            ItemViewModel.ItemModelBase = ItemModel
            Return ItemViewModel

        End Get
    End Property

#End Region


#Region "Loading Code"

    ''' <summary>
    ''' The ID is stored first because the parameterless overload loads by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)

        ' Example: GetItem(someId, 1) stores someId here, then the other overload stores the mask
        ' 1 and loads by Me.ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)

    End Function


    ''' <summary>
    ''' Loading stops early when UpdateRequired says no refresh is needed. A standalone item loads
    ''' its own lookups first. An item in a collection uses the lists the collection shares.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)

        ' The mask is stored on the instance before UpdateRequired and the later steps run, so it
        ' is in place for all of them.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no refresh is needed, a new ServerReplyContext is returned. The current model, the
        ' lookups and the Modified flag stay as they were.
        If Not Me.UpdateRequired() Then Return New ServerReplyContext
        '
        ' If we are not part of another collection, ensure we have our Lookups.
        '
        If ParentCollection Is Nothing Then Me.LookupsLoaded = Await Me.LoadLookups

        ' BeforeGetItem runs after a standalone item's lookups are loaded and before the server is
        ' asked for the model.
        Me.BeforeGetItem()
        '
        ' Get the model
        '
        Dim Proxy = New VisionObservationQuestionResponseProxy
        ' The model is replaced only after this reply arrives. Until then, bindings keep showing
        ' the previous model's values.
        Dim ServerReplyContext = Await Proxy.GetVisionObservationQuestionResponseAsync(Me.ID, False)
        If ServerReplyContext.Success Then
            ' The server can report success with no model for an unknown ID. That case is turned
            ' into a failure carrying a not-found message, and the current item is left as it was.
            If ServerReplyContext.Model Is Nothing Then
                ServerReplyContext.ResultInformation = ""
                ServerReplyContext.Success = False
                ServerReplyContext.ErrorContext = New ErrorContext(String.Format("VisionObservationQuestionResponse with ID {0} not found", Me.ID), "", "")
                Return ServerReplyContext.ToServerReplyContext
            End If
            ' The model is assigned straight to the base, not through the property setters, so
            ' loading flags no field as edited.
            Me.ItemModel = ServerReplyContext.Model
            ' Linked tables load before AfterGetItem, so user code there can use them.
            Me.LoadLinkedTables()
            Me.AfterGetItem()
            ' An empty property name tells bindings that every property may have changed. All
            ' labels, lookups and derived values refresh against the new model.
            Me.RaisePropertyChanged("")
            ' This is cleared last so nothing done while loading leaves the item marked as edited.
            Me.Modified = False
        End If

        ' On a failed reply, the model is not replaced and Modified is unchanged. The reply is
        ' returned converted by ToServerReplyContext.
        Return ServerReplyContext.ToServerReplyContext
    End Function


    ''' <summary>
    ''' Lookups are loaded once per instance. The flag is set before the first await, so a second
    ''' call made while loading is still running returns True at once, before the lists are filled.
    ''' A failed fetch still leaves the flag set and an empty list in place, so nothing retries it.
    ''' The method always returns True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If Me.LookupsLoaded = True Then Return True
        Me.LookupsLoaded = True

        ' Category response lookups are fetched first and questions second. The two fetches are
        ' awaited one after the other, not in parallel.
        Dim proxyPConvertViewModel As New VisionObservationCategoryResponseProxy

        ' With ConfigureAwait(False) the rest of this method need not resume on the caller's
        ' context. The list assignments and change notifications below may therefore run on a
        ' thread-pool thread.
        Dim rconvPConvertViewModel As ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel) = Await proxyPConvertViewModel.VisionObservationCategoryResponseLookupAsync("", False).ConfigureAwait(False)
        ' The list is built in full before it is assigned, so readers of the property never see a
        ' half-filled list.
        Dim clstPConvertViewModel As New List(Of LKVisionObservationCategoryResponseViewModel)
        If rconvPConvertViewModel.Success Then
            ' Each server model is wrapped in a new lookup view model, in the order the server's
            ' ModelList gives. That order decides which entry wins when IDs repeat in the helper
            ' search.
            For Each itemmodelPConvertViewModel As LKVisionObservationCategoryResponseModel In rconvPConvertViewModel.ModelList
                Dim itemPConvertViewModel As New LKVisionObservationCategoryResponseViewModel
                itemPConvertViewModel.LKVisionObservationCategoryResponseModel = itemmodelPConvertViewModel
                clstPConvertViewModel.Add(itemPConvertViewModel)
            Next
            ' Assigning through the property raises the change for
            ' VisionObservationCategoryResponse, so bound key fields re-read. With a parent
            ' collection, the item's getter still returns the collection's list, not this one.
            Me.VisionObservationCategoryResponseLK = clstPConvertViewModel
        Else
            ' On failure the list is set to an empty list rather than Nothing. The helper lookups
            ' then search and find no match instead of returning Nothing early.
            Me.VisionObservationCategoryResponseLK = New List(Of LKVisionObservationCategoryResponseViewModel)
        End If

        ' Notify templates of lookup refresh
        Me.RaisePropertyChanged("AvailableVisionObservationCategoryResponseLK")
        ' Display names derive from the lookup list, so they are re-raised once the list has been
        ' replaced.
        Me.RaisePropertyChanged("VisionObservationCategoryResponse_DisplayName")
        Me.RaisePropertyChanged("VisionObservationCategoryResponse_DisplayName")


        Dim proxyVisionObservationQuestion As New VisionObservationQuestionProxy

        ' This follows the same ConfigureAwait(False) rule as the first fetch, so the question
        ' list is assigned and announced on whatever thread resumes the await.
        Dim rconvVisionObservationQuestion As ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel) = Await proxyVisionObservationQuestion.VisionObservationQuestionLookupAsync("", False).ConfigureAwait(False)
        Dim clstVisionObservationQuestion As New List(Of LKVisionObservationQuestionViewModel)
        If rconvVisionObservationQuestion.Success Then
            For Each itemmodelVisionObservationQuestion As LKVisionObservationQuestionModel In rconvVisionObservationQuestion.ModelList
                Dim itemVisionObservationQuestion As New LKVisionObservationQuestionViewModel
                ' Each question model is wrapped one to one, so the helper's cached entry is one
                ' of these wrappers.
                itemVisionObservationQuestion.LKVisionObservationQuestionModel = itemmodelVisionObservationQuestion
                clstVisionObservationQuestion.Add(itemVisionObservationQuestion)
            Next
            ' This raises the change for VisionObservationQuestion, so the question key, and
            ' through it the derived question fields, can be re-read against the new list.
            Me.VisionObservationQuestionLK = clstVisionObservationQuestion
        Else
            ' As with category responses, a failed fetch leaves an empty list. The question helper
            ' then searches it, finds nothing and returns Nothing.
            Me.VisionObservationQuestionLK = New List(Of LKVisionObservationQuestionViewModel)
        End If

        ' Notify templates of lookup refresh
        Me.RaisePropertyChanged("AvailableVisionObservationQuestionLK")
        Me.RaisePropertyChanged("VisionObservationQuestion_DisplayName")
        Me.RaisePropertyChanged("VisionObservationQuestion_DisplayName")


        Return True
    End Function

#End Region

#Region "Save Code"

    ''' <summary>
    ''' Each step runs only if every earlier step succeeded: the save check, the before-update user
    ''' code, the server update, the after-update user code, then the lookup sync. The first failing
    ''' reply is returned as it stands.
    ''' </summary>
    Public Overrides Async Function Save() As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' OKToSave runs synchronously and produces the first reply. If it fails, no proxy is
        ' created and the server is not contacted.
        Dim ServerReplyContext = Me.OKToSave()
        ' Proxy stays Nothing unless the update branch runs. When set, the same proxy is passed to
        ' UpdateLKData for the sync calls.
        Dim Proxy As VisionObservationQuestionResponseProxy = Nothing

        ' The before-update user code replaces the reply, so its failure becomes the reply that
        ' Save returns.
        If ServerReplyContext.Success Then ServerReplyContext = Await Me.BeforeUpdateUserCode()

        If ServerReplyContext.Success Then
            Proxy = New VisionObservationQuestionResponseProxy
            ' The whole ItemModel is sent, not only the changed fields. The server's reply
            ' replaces ServerReplyContext, so a server failure becomes the returned reply.
            ServerReplyContext = Await Proxy.UpdateVisionObservationQuestionResponseAsync(Me.ItemModel, False)
        End If

        ' The after-update user code runs only after a successful server update, and its reply is
        ' the one returned when it fails.
        If ServerReplyContext.Success Then ServerReplyContext = Await Me.AfterUpdateUserCode()

        ' Proxy is always assigned when this point is reached, because success here requires the
        ' server update branch to have run. Modified is cleared only after the after-update user
        ' code has also succeeded.
        If ServerReplyContext.Success Then
            ' Only this branch clears Modified. A failure at any earlier step leaves the item
            ' marked as edited, so the same changes can be saved again.
            Me.Modified = False
            ' UpdateLKData is awaited before Save returns, but its outcome does not change the
            ' returned reply.
            Await Me.UpdateLKData(Proxy)
        End If

        ' The returned reply is the last one produced: OKToSave, the before-update user code, the
        ' server update or the after-update user code.
        Return ServerReplyContext

    End Function

    ''' <summary>
    ''' This keeps the local lookup copy in step with what was just saved. An added or modified row
    ''' is written from the current property values. A deleted row is removed by its ID. A row that
    ''' was neither is left untouched.
    ''' </summary>
    Public Async Function UpdateLKData(VisionObservationQuestionResponseProxy As VisionObservationQuestionResponseProxy) As Task
        '
        ' Update LKData after saving if necessary.
        '
        If Me.ItemModel.WasAddedOrModified Then

            '
            ' Update VisionObservationQuestionResponse in LKData.
            '
            Dim syncVisionObservationQuestionResponse = New syncVisionObservationQuestionResponseModel
            ' Values are read through the public properties, so they are the same values the item
            ' model holds after the save.
            syncVisionObservationQuestionResponse.VisionObservationQuestionResponse = Me.VisionObservationQuestionResponse
            ' The keys and the answer fields are read through the getters, which return the
            ' model's values because ItemModel is set at this point.
            syncVisionObservationQuestionResponse.VisionObservationCategoryResponse = Me.VisionObservationCategoryResponse
            syncVisionObservationQuestionResponse.VisionObservationQuestion = Me.VisionObservationQuestion
            syncVisionObservationQuestionResponse.SelectedAnswer = Me.SelectedAnswer
            syncVisionObservationQuestionResponse.Notes = Me.Notes
            ' The sync model carries the row key and all four editable fields, so the lookup copy
            ' receives the full row, not just the fields that changed.
            Await VisionObservationQuestionResponseProxy.UpdateVisionObservationQuestionResponseToSyncAsync(True, syncVisionObservationQuestionResponse, False)

        ElseIf Me.ItemModel.WasDeleted Then

            ' Deletion in the lookup copy is keyed only by this row's ID.
            Await VisionObservationQuestionResponseProxy.DeleteVisionObservationQuestionResponseToSyncAsync(True, Me.VisionObservationQuestionResponse, False)

        End If
    End Function

#End Region

End Class
