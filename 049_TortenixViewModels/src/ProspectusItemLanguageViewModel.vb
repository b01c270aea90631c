' Exposes one ProspectusItemLanguage record to the UI as bindable properties. It wraps a
' ProspectusItemLanguageModel held by the base class and adds, for each field, a label, a tooltip
' and a visibility flag that user-code hooks may override. Edits flow from the property setters
' into the model and set the modified flags on the row and, when attached, on its
' ProspectusItemLanguageViewModelCollection. Lookup lists of prospectus items and languages come
' from the parent collection when there is one, otherwise from LoadLookups, and the *_LK
' properties resolve the current keys against them to expose read-only fields of the referenced
' rows. GetItem loads the record through ProspectusItemLanguageProxy, and Save writes it back and
' then pushes a sync update or delete.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <Summary>
''' ProspectusItemLanguage Get
''' </Summary>
Public Class ProspectusItemLanguageViewModel
    Inherits ListModifyItemBaseViewModel

#Region "ViewModel Properties"
    ''' <summary>
    ''' Backing field for ParentCollection. It stays Nothing for a free-standing row, which makes
    ''' the lookup properties fall back to their own lists and lets GetItem load lookups itself.
    ''' </summary>
    Private m_ParentCollection As ProspectusItemLanguageViewModelCollection
    ''' <summary>
    ''' Typed parent of this row. Most readers check it for Nothing before use. The value setters
    ''' instead touch it only when Attached is set, and the constructor sets Attached together with
    ''' a collection.
    ''' </summary>
    Property ParentCollection As ProspectusItemLanguageViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ProspectusItemLanguageViewModelCollection)
            ' Only a real change raises the notification and copies the collection into the base
            ' ParentListCollection, so the typed field and the base reference always point at the
            ' same collection.
            If ChangePropertyValue(m_ParentCollection, value) Then
                RaisePropertyChanged("ParentCollection")
                Me.ParentListCollection = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Typed view over the base ItemModelBase that hides the base member. Reading and writing go to
    ''' the same stored model, so GetItem and the design-mode factory can set either one.
    ''' </summary>
    Public Shadows Property ItemModel As ProspectusItemLanguageModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ProspectusItemLanguageModel)
            ItemModelBase = value
        End Set
    End Property
#Region "Value Properties"
    ''' <Summary>
    ''' This property is a pseudonym for ItemModel.ProspectusItemLanguage in the Model
    ''' </Summary>
    <VSEditor("tblProspectusItemLanguage", "ProspectusItemLanguage")>
    Public Property ProspectusItemLanguage As Guid
        Get
            ' In the designer no model exists, so a fixed placeholder is returned before the model
            ' is touched.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A loaded model is the normal source. The lookup view model is consulted only when no
            ' model has been set.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ProspectusItemLanguage
            End If

            ' Return a 'default' value because there is no ItemModel.
            ' The next two lines are the code generated to handle normal cases.
            If LKProspectusItemLanguageViewModel IsNot Nothing Then Return LKProspectusItemLanguageViewModel.GetValue(Of Guid)("ID")
            ' Reached when neither the model nor the lookup view model exists, giving the default
            ' value of the type.
            Return Nothing
        End Get
        Set(value As Guid)
            ' The previous value is captured before the change so that PropertyModified can report
            ' both the old and the new value. The setter reads ItemModel directly, so a model must
            ' have been loaded or assigned before any value is written.
            Dim oldValue = ItemModel.ProspectusItemLanguage
            ' ChangePropertyValue decides whether the stored value actually differs. Only then is
            ' the notification raised, so bindings are not refreshed when the same value is
            ' assigned again.
            If ChangePropertyValue(ItemModel.ProspectusItemLanguage, value, "ProspectusItemLanguage") Then
                RaisePropertyChanged("ProspectusItemLanguage")
            End If
            ' The marking below runs whether or not the value changed. Assigning the same key
            ' therefore still flags the model, the row and, when attached, the parent collection
            ' as modified.
            ItemModel.MarkAsModified()
            ' Attached rows push the change up to the collection, so a list-level save can see
            ' that one of its rows was edited.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ProspectusItemLanguage", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' A user-code hook gets the first chance to supply the label. Otherwise the shared text table
    ''' is asked for the key, with the English text as fallback. Every *_Label property in this
    ''' class follows the same pattern, each with its own hook key and text key.
    ''' </summary>
    Public ReadOnly Property ProspectusItemLanguage_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("ProspectusItemLanguage", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("ProspectusItemLanguage", "Prospectus Item Language")
            End If
            Return userCodeValue

        End Get
    End Property


    ''' <summary>
    ''' Visibility is decided in two stages. The user-code hook may force the field on or off, and
    ''' the view mode matters only when the hook asks for standard visibility. For this key field
    ''' both view-mode branches return True, so standard visibility always shows it.
    ''' </summary>
    Public ReadOnly Property ProspectusItemLanguage_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ProspectusItemLanguage")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                ' Any hook result outside the three handled values hides the field.
                Case Else
                    Return False
            End Select
        End Get

    End Property
    ''' <summary>
    ''' The user-defined tooltip wins when present. An empty result falls back to a fixed prompt
    ''' built from the field name.
    ''' </summary>
    Public ReadOnly Property ProspectusItemLanguage_ToolTip As String
        Get
            Dim userCodeValue As String = UserDefinedToolTip("ProspectusItemLanguage")
            ' VB string equality treats Nothing as equal to an empty string, so a hook that
            ' returns Nothing also gets the fixed prompt.
            If userCodeValue = "" Then userCodeValue = "Enter ProspectusItemLanguage"
            Return userCodeValue
        End Get
    End Property

    ''' <Summary>
    ''' This property is a pseudonym for ItemModel.ProspectusItem in the Model
    ''' </Summary>
    <VSEditor("tblProspectusItemLanguage", "ProspectusItem")>
    Public Property ProspectusItem As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ProspectusItem
            End If

            ' Return a 'default' value because there is no ItemModel.
            ' The next two lines are the code generated to handle normal cases.
            If LKProspectusItemLanguageViewModel IsNot Nothing Then Return LKProspectusItemLanguageViewModel.GetValue(Of Guid)("ProspectusItem")
            ' The record key is read from the lookup view model under the name ID, but this field
            ' is read under its own column name.
            Return Nothing
        End Get
        Set(value As Guid)
            ' ProspectusItem_ProspectusItemLK also calls this setter when a different prospectus
            ' item is picked. A selection made through the lookup therefore goes through the same
            ' change and modified handling.
            Dim oldValue = ItemModel.ProspectusItem
            If ChangePropertyValue(ItemModel.ProspectusItem, value, "ProspectusItem") Then
                RaisePropertyChanged("ProspectusItem")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ProspectusItem", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("ProspectusItem", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("ProspectusItem", "Prospectus Item")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property ProspectusItem_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ProspectusItem")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim userCodeValue As String = UserDefinedToolTip("ProspectusItem")
            If userCodeValue = "" Then userCodeValue = "Enter ProspectusItem"
            Return userCodeValue
        End Get
    End Property

    ''' <Summary>
    ''' This property is a pseudonym for ItemModel.Language in the Model
    ''' </Summary>
    <VSEditor("tblProspectusItemLanguage", "Language")>
    Public Property Language As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Language
            End If

            ' Return a 'default' value because there is no ItemModel.
            ' The next two lines are the code generated to handle normal cases.
            If LKProspectusItemLanguageViewModel IsNot Nothing Then Return LKProspectusItemLanguageViewModel.GetValue(Of Guid)("Language")
            ' Same fallback chain as the other key fields: model first, then lookup view model,
            ' then the default value.
            Return Nothing
        End Get
        Set(value As Guid)
            ' Language_LanguageLK also reaches this setter when a different language is chosen.
            ' PropertyModified records the change under the name Language.
            Dim oldValue = ItemModel.Language
            If ChangePropertyValue(ItemModel.Language, value, "Language") Then
                RaisePropertyChanged("Language")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Language", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Language_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("Language", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("Language", "Language")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property Language_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Language")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property Language_ToolTip As String
        Get
            Dim userCodeValue As String = UserDefinedToolTip("Language")
            If userCodeValue = "" Then userCodeValue = "Enter Language"
            Return userCodeValue
        End Get
    End Property

    ''' <Summary>
    ''' This property is a pseudonym for ItemModel.Title in the Model
    ''' </Summary>
    <VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=100)>
    Public Property Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Title
            End If

            ' Return a 'default' value because there is no ItemModel.
            ' The next two lines are the code generated to handle normal cases.
            If LKProspectusItemLanguageViewModel IsNot Nothing Then Return LKProspectusItemLanguageViewModel.GetValue(Of String)("Title")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: the stored title is kept and no modified flag
            ' is set. DescriptionDetail and PriceDetail behave the same way, while the Guid
            ' setters have no such guard.
            If value Is Nothing Then Exit Property
            Dim oldValue = ItemModel.Title
            If ChangePropertyValue(ItemModel.Title, value, "Title") Then
                RaisePropertyChanged("Title")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Title", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Title_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("Title", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property Title_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Title")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        ' Because Nothing compares equal to an empty string in VB, a missing or
                        ' empty title hides the field in View mode. For example, Title = "" with
                        ' ViewMode = View returns False, while the same value in any other mode
                        ' returns True.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            If Title = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim userCodeValue As String = UserDefinedToolTip("Title")
            ' Same tooltip rule as the other fields. A hook result of Nothing or an empty string
            ' gives the fixed prompt.
            If userCodeValue = "" Then userCodeValue = "Enter Title"
            Return userCodeValue
        End Get
    End Property

    ''' <Summary>
    ''' This property is a pseudonym for ItemModel.DescriptionDetail in the Model
    ''' </Summary>
    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
    Public Property DescriptionDetail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DescriptionDetail Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.DescriptionDetail
            End If

            ' Return a 'default' value because there is no ItemModel.
            ' The next two lines are the code generated to handle normal cases.
            If LKProspectusItemLanguageViewModel IsNot Nothing Then Return LKProspectusItemLanguageViewModel.GetValue(Of String)("DescriptionDetail")
            Return Nothing
        End Get
        Set(value As String)
            ' Same guard as Title: Nothing leaves the description untouched. MaxLength on the
            ' attribute is metadata only, and this setter neither trims nor checks the length.
            If value Is Nothing Then Exit Property
            Dim oldValue = ItemModel.DescriptionDetail
            If ChangePropertyValue(ItemModel.DescriptionDetail, value, "DescriptionDetail") Then
                RaisePropertyChanged("DescriptionDetail")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DescriptionDetail", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property DescriptionDetail_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("DescriptionDetail", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("DescriptionDetail", "Description Detail")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property DescriptionDetail_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DescriptionDetail")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        ' In View mode an empty or missing description hides the field, the same
                        ' rule as Title.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            If DescriptionDetail = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property DescriptionDetail_ToolTip As String
        Get
            Dim userCodeValue As String = UserDefinedToolTip("DescriptionDetail")
            If userCodeValue = "" Then userCodeValue = "Enter DescriptionDetail"
            Return userCodeValue
        End Get
    End Property

    ''' <Summary>
    ''' This property is a pseudonym for ItemModel.PriceDetail in the Model
    ''' </Summary>
    <VSEditor("tblProspectusItemLanguage", "PriceDetail", MaxLength:=1000)>
    Public Property PriceDetail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PriceDetail Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PriceDetail
            End If

            ' Return a 'default' value because there is no ItemModel.
            ' The next two lines are the code generated to handle normal cases.
            If LKProspectusItemLanguageViewModel IsNot Nothing Then Return LKProspectusItemLanguageViewModel.GetValue(Of String)("PriceDetail")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored here, as for the other text fields. Any other value is stored
            ' exactly as given.
            If value Is Nothing Then Exit Property
            Dim oldValue = ItemModel.PriceDetail
            If ChangePropertyValue(ItemModel.PriceDetail, value, "PriceDetail") Then
                RaisePropertyChanged("PriceDetail")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("PriceDetail", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property PriceDetail_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("PriceDetail", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("PriceDetail", "Price Detail")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property PriceDetail_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PriceDetail")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        ' Empty or missing price text hides the field only under standard
                        ' visibility in View mode. A hook result of VisibleOn still shows it even
                        ' when it is empty.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            If PriceDetail = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property PriceDetail_ToolTip As String
        Get
            Dim userCodeValue As String = UserDefinedToolTip("PriceDetail")
            If userCodeValue = "" Then userCodeValue = "Enter PriceDetail"
            Return userCodeValue
        End Get
    End Property

    ''' <summary>
    ''' Form size comes from the user-code hook when it returns a positive number, and from the
    ''' default otherwise. For example, a hook result of 0 or -1 gives 800, while 640 gives 640.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            ' The hook is called twice, once to test and once to return, so it must give the same
            ' answer on both calls.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If
            Return 800 ' Default  value
        End Get
    End Property
    ''' <summary>
    ''' Same rule as FormWidth, with a default of 380.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If
            Return 380 ' Default  value
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKProspectusItemLanguageViewModel)

    ' --------- Reference Properties to LK tables -------------
    Public ReadOnly Property LKProspectusItemLanguageViewModel As LKProspectusItemLanguageViewModel
        Get
            ' LKViewModel is the base-class slot that InitLookupViewModel fills. The value getters
            ' above fall back to it when no ItemModel exists.
            Return LKViewModel
        End Get
    End Property

    ' --------- More Reference Properties to LK tables -------------
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' Both parent accessors pass through to the collection and return Nothing for a row
            ' that has no collection.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Attach = True requires a non-null collection, because the new row is added to its vmList.
    ''' ParentCollection is assigned first, so the base ParentListCollection is already set when
    ''' Attached and ViewModelInitialisation run.
    ''' </summary>
    Public Sub New(ParentCollection As ProspectusItemLanguageViewModelCollection, Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Attached = Attach
        ' Only attached rows join the collection's list. A detached row still keeps the collection
        ' reference for its lookup lists and parent accessors.
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ViewModelInitialisation()
    End Sub
    ''' <summary>
    ''' Sets the first tab and the item type description and, outside the designer, builds the menu
    ''' and toolbar.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        ' This sub called at the end of every 'New' constructor for each ViewModel
        MyBase.SelectedTabIndex = 0 ' default tab is the first tab

        MyBase.ItemTypeDsc = "ProspectusItemLanguages"

        ' The designer instance skips menu and toolbar setup. Everything else in the
        ' initialisation is the same in both modes.
        If Bootstrapper.isDesignMode = False Then DefineMenuToolBar()
    End Sub
#End Region

#Region "Lookup LK Table Load and Insert Methods"

    ''' <summary>
    ''' GetItem calls this after the model is assigned and before AfterGetItem. It loads nothing for
    ''' this record, so any child table load added here will run on every successful fetch.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        ' Add calls to any Load<LKtable> methods for child tables as required
    End Sub

    ''' <summary>
    ''' Creates the lookup view model with an empty lookup model and stores it in the base
    ''' LKViewModel, which LKProspectusItemLanguageViewModel then reads.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKProspectusItemLanguageViewModel = New LKProspectusItemLanguageViewModel
        LKProspectusItemLanguageViewModel.LKProspectusItemLanguageModel = New LKProspectusItemLanguageModel
        LKViewModel = LKProspectusItemLanguageViewModel
    End Sub
#End Region

#Region "LK Values Properties ProspectusItemID"

    ''' <Summary>
    ''' This is a reference LKProspectusItemViewModel
    ''' </Summary>
    Private m_ProspectusItemLK As List(Of LKProspectusItemViewModel)
    ''' <Summary>
    ''' ProspectusItem_ProspectusItemLK LK List
    ''' </Summary>
    Public Property ProspectusItemLK As List(Of LKProspectusItemViewModel)
        Get
            ' When a parent collection exists, its list is returned, so every row shares one
            ' prospectus item list. The local field is read only by a free-standing row, which is
            ' also the only case where a value given to the setter is read back.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ProspectusItemLK
            End If
            Return m_ProspectusItemLK
        End Get
        Set(value As List(Of LKProspectusItemViewModel))
            ' Stores the local field and raises the notification under the name ProspectusItem, so
            ' bindings on that name refresh when the list is replaced.
            If ChangePropertyValue(m_ProspectusItemLK, value) Then
                RaisePropertyChanged("ProspectusItem")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Lists the items offered for selection. A non-null result from the base GetAvailableLK hook
    ''' is used as is; otherwise archived items are dropped. For example, a list of three items with
    ''' one archived gives two, and with no list at all the result is Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableProspectusItemLK As List(Of LKProspectusItemViewModel)
        Get
            Dim availabledValue = GetAvailableLK(Of LKProspectusItemViewModel)()
            If availabledValue IsNot Nothing Then Return availabledValue.ToList
            If ProspectusItemLK IsNot Nothing Then Return ProspectusItemLK.Where(Function(x) x.Archive = False).ToList
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Local language list for a free-standing row. A row in a collection reads the collection's
    ''' list instead.
    ''' </summary>
    Private m_LanguageLK As List(Of LKLanguageViewModel)
    ''' <Summary>
    ''' Language_LanguageLK LK List
    ''' </Summary>
    Public Property LanguageLK As List(Of LKLanguageViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.LanguageLK
            End If
            Return m_LanguageLK
        End Get
        Set(value As List(Of LKLanguageViewModel))
            If ChangePropertyValue(m_LanguageLK, value) Then
                RaisePropertyChanged("Language")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableLanguageLK As List(Of LKLanguageViewModel)
        Get
            Dim availabledValue = GetAvailableLK(Of LKLanguageViewModel)()
            If availabledValue IsNot Nothing Then Return availabledValue.ToList
            ' Same filter as for prospectus items: a hook list wins, otherwise only entries whose
            ' Archive flag is False are offered.
            If LanguageLK IsNot Nothing Then Return LanguageLK.Where(Function(x) x.Archive = False).ToList
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Cache of the last resolved prospectus item lookup entry. It is reused while its ID still
    ''' equals the ProspectusItem key.
    ''' </summary>
    Private m_ProspectusItem_ProspectusItemLK As LKProspectusItemViewModel
    Public Property ProspectusItem_ProspectusItemLK As LKProspectusItemViewModel
        Get
            ' Return the LK value reference based on the key
            If ParentCollection IsNot Nothing Then
                If ParentCollection.ParentRecordCardViewModel IsNot Nothing Then
                    ' Check if we are a record card view model
                    If ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ProspectusItemViewModel) Then
                        ' Inside a prospectus item record card, the card's own lookup view model
                        ' is returned directly, ahead of the list and the cache. The check
                        ' compares exact runtime types, so a card of a derived type falls through
                        ' to the list search.
                        Return CType(ParentCollection.ParentRecordCardViewModel, ProspectusItemViewModel).LKProspectusItemViewModel
                    End If
                End If
            End If

            ' Without a list to search there is no entry to return. The cached value is left as it
            ' is but is not returned.
            If ParentCollection IsNot Nothing Then
                If ParentCollection.ProspectusItemLK Is Nothing Then
                    Return Nothing
                End If
            Else
                If ProspectusItemLK Is Nothing Then
                    Return Nothing
                End If
            End If

            ' The cache is rebuilt when it is empty or stale. For example, if the cached entry has
            ' ID A and ProspectusItem becomes B, the cache is cleared and the list is scanned for
            ' B. If no entry has ID B, the result is Nothing and the next read scans again.
            If m_ProspectusItem_ProspectusItemLK Is Nothing OrElse m_ProspectusItem_ProspectusItemLK.ID <> ProspectusItem Then
                m_ProspectusItem_ProspectusItemLK = Nothing
                If ParentCollection IsNot Nothing Then
                    ' A linear scan that stops at the first entry with a matching ID, so when IDs
                    ' are duplicated the earliest entry wins.
                    For Each item In ParentCollection.ProspectusItemLK
                        If item.ID = ProspectusItem Then
                            m_ProspectusItem_ProspectusItemLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item In ProspectusItemLK
                        If item.ID = ProspectusItem Then
                            m_ProspectusItem_ProspectusItemLK = item
                            Exit For
                        End If
                    Next
                End If

            End If
            Return m_ProspectusItem_ProspectusItemLK
        End Get
        Set(value As LKProspectusItemViewModel)
            ' The chosen entry is stored first so the getter returns it at once. Setting Nothing
            ' clears only the cache and leaves the key unchanged, so the next read resolves the
            ' same item again from the list.
            m_ProspectusItem_ProspectusItemLK = value
            If m_ProspectusItem_ProspectusItemLK IsNot Nothing AndAlso ProspectusItem <> m_ProspectusItem_ProspectusItemLK.ID Then
                ' Assigning the key runs the ProspectusItem setter, so the model, the row and an
                ' attached parent are all marked modified through it.
                ProspectusItem = m_ProspectusItem_ProspectusItemLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the resolved prospectus item, or Nothing when the key does not resolve.
    ''' Every ProspectusItem_* read-only field below uses the same lookup and the same Nothing
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            Dim LK = ProspectusItem_ProspectusItemLK
            If LK Is Nothing Then Return Nothing
            Return LK.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the prospectus item table and column rather than this record's table,
    ''' because the value comes from the referenced row.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Prospectus")>
    Public ReadOnly Property ProspectusItem_Prospectus As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LK = ProspectusItem_ProspectusItemLK
            If LK Is Nothing Then Return Nothing
            Return LK.Prospectus
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_Prospectus_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("ProspectusItem_Prospectus", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("Prospectus", "Prospectus")
            End If
            Return userCodeValue

        End Get
    End Property

    ''' <summary>
    ''' Standard visibility shows this field in every view mode, so only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Prospectus_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ProspectusItem_Prospectus")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


    ''' <Summary>
    ''' This is a reference LKProspectusItemViewModel
    ''' </Summary>

    <VSEditor("tblProspectusItem", "StartDateOption")>
    Public ReadOnly Property ProspectusItem_StartDateOption As Byte
        Get
            If Bootstrapper.isDesignMode Then
                ' Fixed designer sample value for the option byte.
                Return 1
            End If
            Dim LK = ProspectusItem_ProspectusItemLK
            ' Return Nothing in a Byte property yields 0 when no prospectus item resolves.
            If LK Is Nothing Then Return Nothing
            Return LK.StartDateOption
        End Get
    End Property
    ''' <summary>
    ''' The hook may supply the display text. Otherwise the option byte is compared against the
    ''' three start-date enum members, and any other value gives an empty string.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_StartDateOption_Formatted As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetFormattedValue("ProspectusItem_StartDateOption", userCodeValue) Then

                Select Case ProspectusItem_StartDateOption
                    Case Tortenix.Xperios.Models.ServiceTypeModel.StartDateOptionEnum.StartASAP
                        userCodeValue = "Start anytime"
                    Case Tortenix.Xperios.Models.ServiceTypeModel.StartDateOptionEnum.StartNextHalfTerm
                        userCodeValue = "Start Next Half Term"
                    Case Tortenix.Xperios.Models.ServiceTypeModel.StartDateOptionEnum.StartNextTerm
                        userCodeValue = "Start Next Term"
                    Case Else
                        userCodeValue = ""
                End Select
            End If
            Return userCodeValue
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_StartDateOption_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("ProspectusItem_StartDateOption", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("StartDateOption", "Start Date Option")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property ProspectusItem_StartDateOption_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ProspectusItem_StartDateOption")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


    <VSEditor("tblProspectusItem", "HireAvailable")>
    Public ReadOnly Property ProspectusItem_HireAvailable As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim LK = ProspectusItem_ProspectusItemLK
            ' Return Nothing in a Boolean property yields False, so an unresolved prospectus item
            ' reads as not available for hire.
            If LK Is Nothing Then Return Nothing
            Return LK.HireAvailable
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_HireAvailable_Formatted As String
        Get
            Dim userCodeValue As String = ""
            ' Text supplied by the hook is used when present. Without it, this property returns an
            ' empty string for both flag values.
            If Not UserGetFormattedValue("ProspectusItem_HireAvailable", userCodeValue) Then

                If ProspectusItem_HireAvailable Then
                    userCodeValue = ""
                Else
                    userCodeValue = ""
                End If
            End If
            Return userCodeValue
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_HireAvailable_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("ProspectusItem_HireAvailable", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("HireAvailable", "Hire Available")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property ProspectusItem_HireAvailable_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ProspectusItem_HireAvailable")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


    ''' <Summary>
    ''' This is a reference LKProspectusItemViewModel
    ''' </Summary>

    <VSEditor("tblProspectusItem", "AdditionalInformationForm")>
    Public ReadOnly Property ProspectusItem_AdditionalInformationForm As System.Nullable(Of Guid)
        Get
            ' Design mode returns a fixed placeholder. Outside it, an unresolved prospectus item
            ' gives a nullable with no value, and the visibility rule below relies on that.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LK = ProspectusItem_ProspectusItemLK
            If LK Is Nothing Then Return Nothing
            Return LK.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_AdditionalInformationForm_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("ProspectusItem_AdditionalInformationForm", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property ProspectusItem_AdditionalInformationForm_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ProspectusItem_AdditionalInformationForm")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        ' In View mode the field is hidden when the nullable has no value. That
                        ' happens both when the item references no form and when the item does not
                        ' resolve.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            If ProspectusItem_AdditionalInformationForm Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


    ''' <Summary>
    ''' This is a reference LKProspectusItemViewModel
    ''' </Summary>

    <VSEditor("tblProspectusItem", "InstrumentInformationForm")>
    Public ReadOnly Property ProspectusItem_InstrumentInformationForm As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LK = ProspectusItem_ProspectusItemLK
            If LK Is Nothing Then Return Nothing
            Return LK.InstrumentInformationForm
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_InstrumentInformationForm_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("ProspectusItem_InstrumentInformationForm", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("InstrumentInformationForm", "Instrument Information Form")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property ProspectusItem_InstrumentInformationForm_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ProspectusItem_InstrumentInformationForm")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            If ProspectusItem_InstrumentInformationForm Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


    <VSEditor("tblProspectusItem", "RequestCurrentLevel")>
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim LK = ProspectusItem_ProspectusItemLK
            ' As with HireAvailable, an unresolved item reads as False.
            If LK Is Nothing Then Return Nothing
            Return LK.RequestCurrentLevel
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Formatted As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetFormattedValue("ProspectusItem_RequestCurrentLevel", userCodeValue) Then

                If ProspectusItem_RequestCurrentLevel Then
                    userCodeValue = ""
                Else
                    userCodeValue = ""
                End If
            End If
            Return userCodeValue
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("ProspectusItem_RequestCurrentLevel", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("RequestCurrentLevel", "Request Current Level")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ProspectusItem_RequestCurrentLevel")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


    ''' <Summary>
    ''' This is a reference LKProspectusItemViewModel
    ''' </Summary>

    <VSEditor("tblProspectusItem", "TeacherID")>
    Public ReadOnly Property ProspectusItem_TeacherID As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LK = ProspectusItem_ProspectusItemLK
            ' Nothing here means either that the item has no teacher or that the item did not
            ' resolve. The View-mode visibility rule treats both cases the same.
            If LK Is Nothing Then Return Nothing
            Return LK.TeacherID
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_TeacherID_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("ProspectusItem_TeacherID", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property ProspectusItem_TeacherID_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ProspectusItem_TeacherID")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            If ProspectusItem_TeacherID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


    ''' <summary>
    ''' Archive flag of the referenced prospectus item. AvailableProspectusItemLK filters on this
    ''' same flag when no hook list is supplied.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Archive")>
    Public ReadOnly Property ProspectusItem_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim LK = ProspectusItem_ProspectusItemLK
            If LK Is Nothing Then Return Nothing
            Return LK.Archive
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_Archive_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("ProspectusItem_Archive", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property ProspectusItem_Archive_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ProspectusItem_Archive")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


    ''' <summary>
    ''' Cache of the last resolved language entry, reused while its ID equals the Language key.
    ''' </summary>
    Private m_Language_LanguageLK As LKLanguageViewModel
    Public Property Language_LanguageLK As LKLanguageViewModel
        Get
            ' Return the LK value reference based on the key
            If ParentCollection IsNot Nothing Then
                If ParentCollection.ParentRecordCardViewModel IsNot Nothing Then
                    ' Check if we are a record card view model
                    If ParentCollection.ParentRecordCardViewModel.GetType Is GetType(LanguageViewModel) Then
                        ' Inside a language record card, the card's own lookup view model is
                        ' returned directly. Because the type comparison is exact, derived card
                        ' types use the list search instead.
                        Return CType(ParentCollection.ParentRecordCardViewModel, LanguageViewModel).LKLanguageViewModel
                    End If
                End If
            End If

            If ParentCollection IsNot Nothing Then
                If ParentCollection.LanguageLK Is Nothing Then
                    Return Nothing
                End If
            Else
                If LanguageLK Is Nothing Then
                    Return Nothing
                End If
            End If

            ' Same cache rule as the prospectus item lookup. A missing or stale entry triggers a
            ' scan of the parent's list or, without a parent, the local list, taking the first ID
            ' match.
            If m_Language_LanguageLK Is Nothing OrElse m_Language_LanguageLK.ID <> Me.Language Then
                m_Language_LanguageLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each item In ParentCollection.LanguageLK
                        If item.ID = Me.Language Then
                            m_Language_LanguageLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item In LanguageLK
                        If item.ID = Me.Language Then
                            m_Language_LanguageLK = item
                            Exit For
                        End If
                    Next
                End If

            End If
            Return m_Language_LanguageLK
        End Get
        Set(value As LKLanguageViewModel)
            ' Storing Nothing only clears the cache. A non-null entry with a different ID writes
            ' its ID into Language, which runs the Language setter and its modified handling.
            m_Language_LanguageLK = value
            If m_Language_LanguageLK IsNot Nothing AndAlso Me.Language <> m_Language_LanguageLK.ID Then
                Me.Language = m_Language_LanguageLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the resolved language, or Nothing. The Language_* fields below all resolve
    ''' through Language_LanguageLK.
    ''' </summary>
    Public ReadOnly Property Language_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            Dim LK = Language_LanguageLK
            If LK Is Nothing Then Return Nothing
            Return LK.DisplayName
        End Get
    End Property

    ''' <Summary>
    ''' This is a reference LKLanguageViewModel
    ''' </Summary>

    <VSEditor("tblLanguage", "LanguageCode", MaxLength:=5)>
    Public ReadOnly Property Language_LanguageCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LanguageCode Value)"
            End If
            Dim LK = Language_LanguageLK
            If LK Is Nothing Then Return Nothing
            Return LK.LanguageCode
        End Get
    End Property
    Public ReadOnly Property Language_LanguageCode_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("Language_LanguageCode", userCodeValue) Then
                userCodeValue = EnsembleViewModel.GetTextString("LanguageCode", "Language Code")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property Language_LanguageCode_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Language_LanguageCode")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        ' In View mode a missing or empty language code hides the field. This
                        ' includes the case where the language does not resolve.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            If Language_LanguageCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


    ''' <Summary>
    ''' This is a reference LKLanguageViewModel
    ''' </Summary>

    <VSEditor("tblLanguage", "LanguageDsc", MaxLength:=30)>
    Public ReadOnly Property Language_LanguageDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LanguageDsc Value)"
            End If
            Dim LK = Language_LanguageLK
            If LK Is Nothing Then Return Nothing
            Return LK.LanguageDsc
        End Get
    End Property
    Public ReadOnly Property Language_LanguageDsc_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("Language_LanguageDsc", userCodeValue) Then
                ' The fallback caption here is the same as the Language label's, so both fields
                ' show the same text unless the text table or the hook tells them apart.
                userCodeValue = EnsembleViewModel.GetTextString("LanguageDsc", "Language")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property Language_LanguageDsc_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Language_LanguageDsc")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            If Language_LanguageDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


    <VSEditor("tblLanguage", "Archive")>
    Public ReadOnly Property Language_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim LK = Language_LanguageLK
            If LK Is Nothing Then Return Nothing
            Return LK.Archive
        End Get
    End Property
    Public ReadOnly Property Language_Archive_Label As String
        Get
            Dim userCodeValue As String = ""
            If Not UserGetLabelDsc("Language_Archive", userCodeValue) Then
                ' Uses the same text key as ProspectusItem_Archive_Label, so changing that entry
                ' in the text table renames both captions. The hook keys differ, so user code can
                ' still tell the two apart.
                userCodeValue = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return userCodeValue

        End Get
    End Property


    Public ReadOnly Property Language_Archive_Visible As Boolean
        ''' ProspectusItemLanguageViewModel
        Get
            Dim CheckVisibilityReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Language_Archive")
            Select Case CheckVisibilityReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardVisibility
                    ' the code here handles the Required status - hide value fields with no value if not required
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' in view mode, show all fields that are mandatory or have a value
                            Return True
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property


#End Region

#Region "Designer Mode"

    ''' <summary>
    ''' Builds a fresh, attached instance for the designer: a new empty collection, the row added to
    ''' its list, and a blank model assigned through ItemModelBase. Each read creates new objects.
    ''' </summary>
    Public Shared ReadOnly Property ProspectusItemLanguageViewModel_DesignMode As ProspectusItemLanguageViewModel
        Get
            Dim ProspectusItemLanguageViewModel = New ProspectusItemLanguageViewModel(New ProspectusItemLanguageViewModelCollection, True)
            Dim ProspectusItemLanguageModel = New ProspectusItemLanguageModel
            ProspectusItemLanguageViewModel.ItemModelBase = ProspectusItemLanguageModel
            Return ProspectusItemLanguageViewModel
        End Get
    End Property

#End Region

#Region "Get singleton ProspectusItemLanguage With Dependants"
    ''' <summary>
    ''' Stores the key on the view model and delegates, so the parameterless overload always works
    ''' on the current ID.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Set ID into the ViewModel
        Me.ID = ID

        Return Await GetItem(IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before the UpdateRequired check, so it is kept even when no fetch
        ' happens.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When the base reports that no update is needed, a new ServerReplyContext is returned
        ' without calling the proxy and without touching the model.
        If Not UpdateRequired() Then Return New ServerReplyContext

        ' Load any lookups being used in this view model
        If ParentCollection Is Nothing Then
            ' Rows in a collection read their lookup lists from it, so only a free-standing row
            ' loads its own.
            LookupsLoaded = Await LoadLookups()
        End If

        ' Hook that runs before the fetch. AfterGetItem runs only after a successful fetch that
        ' returned a model.
        BeforeGetItem()

        ' If we had to call the same CRUD function for all items in this ViewModel, that would be placed in com/tortenix/server/baseproxy
        Dim ProspectusItemLanguageProxy = New ProspectusItemLanguageProxy()
        ' Fetches the record by the current ID through a new proxy instance.
        Dim ProspectusItemLanguageModelContext = Await ProspectusItemLanguageProxy.GetProspectusItemLanguageAsync(ID, False)
        If ProspectusItemLanguageModelContext.Success Then

            ' Check if data was found
            If ProspectusItemLanguageModelContext.Model Is Nothing Then
                ' A successful call that returned no model is turned into a failure with a
                ' not-found message containing the ID. It is returned before the current model is
                ' replaced.
                ProspectusItemLanguageModelContext.ResultInformation = ""
                ProspectusItemLanguageModelContext.Success = False
                ProspectusItemLanguageModelContext.ErrorContext = New ErrorContext(String.Format("ProspectusItemLanguage with ID {0} not found", ID), "", "")
                Return ProspectusItemLanguageModelContext.ToServerReplyContext
            End If
            ' The order matters. The model is set first so that linked tables and the AfterGetItem
            ' hook see the new data, then bindings are refreshed, and the modified flag is cleared
            ' last so that loading is not counted as an edit.
            ItemModel = ProspectusItemLanguageModelContext.Model
            LoadLinkedTables()
            AfterGetItem()
            RaisePropertyChanged("")
            Modified = False
        End If
        ' When the call fails, the existing model is kept and the proxy's reply is returned
        ' unchanged.
        Return ProspectusItemLanguageModelContext.ToServerReplyContext

    End Function


#End Region

#Region "Save ProspectusItemLanguage And Sync"
    ''' <summary>
    ''' Each step returns its context at the first failure. A failed check, hook or update therefore
    ''' stops everything after it and leaves Modified as it was.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' First check everything is OK to save
        Dim Context = OKToSave()
        If Context.Success = False Then Return Context

        ' Check if data was changed in the UpdateUserCode() procedure
        Context = Await BeforeUpdateUserCode()
        If Context.Success = False Then Return Context

        Dim ProspectusItemLanguageProxy = New ProspectusItemLanguageProxy()
        ' The model is sent as it stands. When the update fails, AfterUpdateUserCode and the sync
        ' step are skipped.
        Context = Await ProspectusItemLanguageProxy.UpdateProspectusItemLanguageAsync(ItemModel, False)
        If Context.Success = False Then Return Context

        Context = Await AfterUpdateUserCode()
        If Context.Success = False Then Return Context

        ' Cleared only after both the server update and the after-update hook succeed. The context
        ' returned is the after-update hook's.
        Modified = False

        ' Added to update VM LK values if there are multiples in a collection
        Await UpdateLKData(ProspectusItemLanguageProxy)

        Return Context

    End Function
    ''' <summary>
    ''' Pushes this record's state to the sync side according to the model's flags. Added or
    ''' modified rows are sent as a sync model, deleted rows are sent by key, and a model with
    ''' neither flag sends nothing.
    ''' </summary>
    Public Async Function UpdateLKData(ProspectusItemLanguageProxy As ProspectusItemLanguageProxy) As Task
        Dim ProspectusItemLanguageSyncModel As syncProspectusItemLanguageModel
        If ItemModel.WasAddedOrModified Then
            ' The sync model is filled from this view model's properties, which read through to
            ' ItemModel, so it carries the values just saved.
            ProspectusItemLanguageSyncModel = New syncProspectusItemLanguageModel With {
                                       .ProspectusItemLanguage = ProspectusItemLanguage,
                                       .ProspectusItem = ProspectusItem,
                                       .Language = Language,
                                       .Title = Title,
                                       .DescriptionDetail = DescriptionDetail,
                                       .PriceDetail = PriceDetail
                                      }

            ' Check if any ViewModels handle linked lookup tables
            Await ProspectusItemLanguageProxy.UpdateProspectusItemLanguageToSyncAsync(True, ProspectusItemLanguageSyncModel, False)
        ElseIf ItemModel.WasDeleted Then
            ' Check if any ViewModels handle linked lookup tables
            Await ProspectusItemLanguageProxy.DeleteProspectusItemLanguageToSyncAsync(True, ProspectusItemLanguage, False)
        End If
    End Function
#End Region
#Region "Get LK Values"

    ''' <date>
    ''' created on: 5 Jan 2023 at 18:58:36
    ''' </date>
    ''' <summary>
    ''' This function get the related LK values referenced in this ViewModel
    ''' It is called from GetItem() function in Partial ViewModels only if this Viewmodel is NOT attached to any Collection ViewModel
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' The flag is set before the first await. A second call made while loading is still in
        ' progress therefore returns True at once, without waiting for the lists.
        If LookupsLoaded Then Return True
        LookupsLoaded = True

        ' Load lookup values for ProspectusItemProxy Key ProspectusItem
        ' This is the LK call to databaseProxy for the folder: ProspectusItemLanguage that looks up in table: ProspectusItemLanguage key named: ProspectusItem which is lookup up in ProspectusItemProxy
        Dim ProspectusItemProxy = New ProspectusItemProxy()
        ' After ConfigureAwait(False), the rest of this method, including the property
        ' notifications, need not resume on the caller's context.
        Dim ProspectusItemLKListContext = Await ProspectusItemProxy.ProspectusItemLookupAsync("", False).ConfigureAwait(False)
        ' We must always populate the LK list
        Dim ProspectusItemLKList = New List(Of LKProspectusItemViewModel)
        ' Each returned model is wrapped in a new lookup view model, and the server's order is
        ' kept.
        If (ProspectusItemLKListContext.Success) Then
            Dim LKViewModel As LKProspectusItemViewModel
            For Each fkItemModel In ProspectusItemLKListContext.ModelList
                LKViewModel = New LKProspectusItemViewModel
                LKViewModel.LKProspectusItemModel = fkItemModel
                ProspectusItemLKList.Add(LKViewModel)
            Next
            ' Assigned through the property setter, which writes the local list. When a parent
            ' collection exists, the getter still returns the parent's list.
            ProspectusItemLK = ProspectusItemLKList
        Else
            ' For a row without a parent, a failed lookup leaves an empty list.
            ' ProspectusItem_ProspectusItemLK then scans nothing and returns Nothing, rather than
            ' stopping at the missing-list check.
            ProspectusItemLK = New List(Of LKProspectusItemViewModel)
        End If

        ' Notifies the bindings that depend on the new list: the selectable items and the display
        ' name resolved from it.
        RaisePropertyChanged("AvailableProspectusItemLK")

        ' This is to Raise a NotifyPropertyChange to update any namespaces with UI bindings that reference this field.
        RaisePropertyChanged("ProspectusItem_DisplayName")

        ' Some part of this column needs raising again - here it is
        RaisePropertyChanged("ProspectusItem_DisplayName")


        ' Load lookup values for LanguageProxy Key Language
        ' This is the LK call to databaseProxy for the folder: LanguageLK that looks up in table: LanguageLookup key named: Language which is lookup up in LanguageProxy
        Dim LanguageProxy = New LanguageProxy()
        ' The language list is loaded the same way, after the prospectus item list has finished.
        Dim LanguageLKListContext = Await LanguageProxy.LanguageLookupAsync("", False).ConfigureAwait(False)
        ' We must always populate the LK list
        Dim LanguageLKList = New List(Of LKLanguageViewModel)
        If (LanguageLKListContext.Success) Then
            Dim LKViewModel As LKLanguageViewModel
            For Each fkItemModel In LanguageLKListContext.ModelList
                LKViewModel = New LKLanguageViewModel
                LKViewModel.LKLanguageModel = fkItemModel
                LanguageLKList.Add(LKViewModel)
            Next
            LanguageLK = LanguageLKList
        Else
            ' As for prospectus items, a failed language lookup still leaves a list, empty, for a
            ' free-standing row to search.
            LanguageLK = New List(Of LKLanguageViewModel)
        End If

        RaisePropertyChanged("AvailableLanguageLK")

        ' This is to Raise a NotifyPropertyChange to update any namespaces with UI bindings that reference this field.
        RaisePropertyChanged("Language_DisplayName")

        ' Some part of this column needs raising again - here it is
        RaisePropertyChanged("Language_DisplayName")

        ' Returns True on every path, whether or not the lookups succeeded. A failure shows only
        ' as an empty list.
        Return True

    End Function

#End Region

End Class
