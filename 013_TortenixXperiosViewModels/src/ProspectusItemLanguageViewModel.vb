' Wraps one ProspectusItemLanguageModel row, holding a title and a description for one language of
' a prospectus item, so it can be edited inside a ProspectusItemLanguageViewModelCollection. Each
' field getter reads the loaded model first and falls back to the LK view model. Each setter
' writes through ChangePropertyValue, marks the model, this item and, when attached, the parent
' collection as modified, and then calls PropertyModified. That override either flags the owning
' ProspectusItemViewModel for translation sync or updates the per-field RequiresTranslation flags.
' GetItemAsync loads the row through the proxy, and SaveDataAsync wraps the proxy update in
' user-code hooks before pushing a sync copy.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemLanguageViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Typed view of ParentListCollection as set in the constructor. It is Nothing when the item
    ''' was built without a collection, and RootViewModel checks for that case.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ProspectusItemLanguageViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

#Region " Model Handling"
    ''' <summary>
    ''' Typed accessor over ItemModelBase. While it is not Nothing, every field getter reads from it
    ''' instead of the LK view model.
    ''' </summary>
    Public Property ItemModel As ProspectusItemLanguageModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ProspectusItemLanguageModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The getter is tried in order: the design-mode placeholder, the loaded model, the LK view
    ''' model's value for the "DescriptionDetail" column, and finally Nothing. The setter ignores a
    ''' Nothing value and does nothing while no model is loaded.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=10000)>
    Public Property DescriptionDetail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DescriptionDetail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DescriptionDetail
            ElseIf LKProspectusItemLanguageViewModel IsNot Nothing Then
                Return LKProspectusItemLanguageViewModel.GetValue(Of String)("DescriptionDetail")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OldValue As String = Me.ItemModel.DescriptionDetail
                    If Me.ChangePropertyValue(ItemModel.DescriptionDetail, value, "DescriptionDetail") Then
                        RaisePropertyChanged("DescriptionDetail")
                    End If
                    ' Runs whether or not ChangePropertyValue reported a change, so assigning the
                    ' same text again still marks the model and this item dirty and reruns
                    ' PropertyModified.
                    Me.ItemModel.MarkAsModified()
                    ' The collection is flagged only for attached items, which are the ones the
                    ' constructor added to its VmList.
                    If Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' Passes the value captured before the assignment, so the base implementation
                    ' gets the old value, and the override below reacts to Title and
                    ' DescriptionDetail.
                    Me.PropertyModified("DescriptionDetail", OldValue)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property DescriptionDetail_Label As String
        Get
            Dim res As String = ""
            ' UserGetLabelDsc gives user code the first chance to fill res by reference. The
            ' localized string, with its English default, is used only when that call returns
            ' False.
            If UserGetLabelDsc("DescriptionDetail", res) = False Then res = XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
            Return res
        End Get
    End Property
    Public ReadOnly Property DescriptionDetail_Visible As Boolean
        Get
            ' User code can force Hide or Show. When it leaves the choice unspecified, View mode
            ' hides an empty field, and VB's string equality treats Nothing as equal to "". Every
            ' other mode shows the field, and any other enum value falls through to False.
            Select Case UserCodeCheckVisibility("DescriptionDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.View Then
                        If DescriptionDetail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DescriptionDetail_ToolTip As String
        Get
            ' A user-defined tooltip wins unless it is empty or Nothing. Otherwise the key with
            ' the "_ToolTip" suffix is looked up with an English default.
            Dim res As String = UserDefinedToolTip("DescriptionDetail")
            If res = "" Then res = XperiosLanguage.GetLanguageString("DescriptionDetail_ToolTip", "Enter Description Detail")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Same read and write pattern as DescriptionDetail, but there is no Nothing check because Guid
    ''' is a value type. A real change also raises Language_LanguageLK, so bindings that depend on
    ''' the selected language entry refresh.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "Language")>
    Public Property Language() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Language
            ElseIf LKProspectusItemLanguageViewModel IsNot Nothing Then
                Return LKProspectusItemLanguageViewModel.GetValue(Of Guid)("Language")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.Language
                If Me.ChangePropertyValue(ItemModel.Language, value, "Language") Then
                    RaisePropertyChanged("Language")
                    RaisePropertyChanged("Language_LanguageLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Language", OldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property Language_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("Language", res) = False Then res = XperiosLanguage.GetLanguageString("Language", "Language")
            Return res
        End Get
    End Property
    Public ReadOnly Property Language_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Language")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the string fields, an unspecified visibility always shows Language,
                    ' whatever the ViewMode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Language_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("Language")
            If res = "" Then res = XperiosLanguage.GetLanguageString("Language_ToolTip", "Enter Language")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Key of the prospectus item this row belongs to. It follows the Language pattern and on a
    ''' change also notifies ProspectusItem_ProspectusItemLK.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "ProspectusItem")>
    Public Property ProspectusItem() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ProspectusItem
            ElseIf LKProspectusItemLanguageViewModel IsNot Nothing Then
                Return LKProspectusItemLanguageViewModel.GetValue(Of Guid)("ProspectusItem")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.ProspectusItem
                If Me.ChangePropertyValue(ItemModel.ProspectusItem, value, "ProspectusItem") Then
                    RaisePropertyChanged("ProspectusItem")
                    RaisePropertyChanged("ProspectusItem_ProspectusItemLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ProspectusItem", OldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItem", res) = False Then res = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            Return res
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("ProspectusItem")
            If res = "" Then res = XperiosLanguage.GetLanguageString("ProspectusItem_ToolTip", "Enter Prospectus Item")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' This row's own key. The LK fallback reads the column "ID" rather than the property name, and
    ''' the parameterless GetItemAsync loads by this value.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "ProspectusItemLanguage")>
    Public Property ProspectusItemLanguage() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ProspectusItemLanguage
            ElseIf LKProspectusItemLanguageViewModel IsNot Nothing Then
                Return LKProspectusItemLanguageViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.ProspectusItemLanguage
                If Me.ChangePropertyValue(ItemModel.ProspectusItemLanguage, value, "ProspectusItemLanguage") Then
                    RaisePropertyChanged("ProspectusItemLanguage")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ProspectusItemLanguage", OldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property ProspectusItemLanguage_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("ProspectusItemLanguage", res) = False Then res = XperiosLanguage.GetLanguageString("ProspectusItemLanguage", "Prospectus Item Language")
            Return res
        End Get
    End Property
    Public ReadOnly Property ProspectusItemLanguage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItemLanguage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ProspectusItemLanguage_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("ProspectusItemLanguage")
            If res = "" Then res = XperiosLanguage.GetLanguageString("ProspectusItemLanguage_ToolTip", "Enter Prospectus Item Language")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute caps the column at 200 characters. Otherwise the getter and setter
    ''' follow the same rules as DescriptionDetail, including ignoring Nothing.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=200)>
    Public Property Title() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Title
            ElseIf LKProspectusItemLanguageViewModel IsNot Nothing Then
                Return LKProspectusItemLanguageViewModel.GetValue(Of String)("Title")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OldValue As String = Me.ItemModel.Title
                    If Me.ChangePropertyValue(ItemModel.Title, value, "Title") Then
                        RaisePropertyChanged("Title")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("Title", OldValue)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Title_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("Title", res) = False Then res = XperiosLanguage.GetLanguageString("Title", "Title")
            Return res
        End Get
    End Property
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.View Then
                        ' When the row is in View mode and user code has not decided, an empty or
                        ' Nothing title is hidden.
                        If Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("Title")
            If res = "" Then res = XperiosLanguage.GetLanguageString("Title_ToolTip", "Enter Title")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Typed view of LKViewModel, which comes from the constructor argument or is replaced by
    ''' InitLookupViewModel.
    ''' </summary>
    Public ReadOnly Property LKProspectusItemLanguageViewModel As LKProspectusItemLanguageViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the collection, so an item with no collection has no root view model.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Assigns every field, including Attached, before adding itself to VmList, and calls
    ''' InitialiseViewModel last so base initialisation sees the parent, model and LK view model.
    ''' Passing Attach as True requires a non-Nothing collection, because VmList is reached through
    ''' ParentCollection.
    ''' </summary>
    Public Sub New(ParentCollection As ProspectusItemLanguageViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "ProspectusItemLanguages"
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Replaces LKViewModel with a new LKProspectusItemLanguageViewModel that wraps an empty
    ''' LKProspectusItemLanguageModel, so the getters' fallback branch has an object to read.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKVM As LKProspectusItemLanguageViewModel = New LKProspectusItemLanguageViewModel With {.LKProspectusItemLanguageModel = New LKProspectusItemLanguageModel()}
        LKViewModel = LKVM
    End Sub
#End Region


#Region " Language_LanguageLK Lookup handling"

    ''' <summary>
    ''' Local list, read only by the LanguageLK getter when there is no parent collection.
    ''' </summary>
    Private m_LanguageLK As List(Of LKLanguageViewModel)
    Private m_Language_LanguageLK As LKLanguageViewModel

    ''' <summary>
    ''' The getter prefers the collection's list, so attached items share one loaded list. The
    ''' setter stores only the local field, which the getter returns only when the item is
    ''' standalone, and a changed list raises "Language".
    ''' </summary>
    Public Property LanguageLK As List(Of LKLanguageViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.LanguageLK
            Else
                Return m_LanguageLK
            End If
        End Get
        Set(value As List(Of LKLanguageViewModel))
            If ChangePropertyValue(m_LanguageLK, value) Then RaisePropertyChanged("Language")
        End Set
    End Property

    ''' <summary>
    ''' A list from GetAvailableLK takes precedence. Otherwise FilterLookup is applied to the full
    ''' LanguageLK for the "Language" field, and when neither is available the result is Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableLanguageLK As List(Of LKLanguageViewModel)
        Get
            Dim lea As IEnumerable(Of LKLanguageViewModel) = GetAvailableLK(Of LKLanguageViewModel)()
            If lea IsNot Nothing Then
                Return lea.ToList()
            ElseIf LanguageLK IsNot Nothing Then
                Return FilterLookup("Language", LanguageLK)
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Read-only value taken from the Language_LanguageLK entry. The null-conditional operator
    ''' yields Nothing when no entry is selected, and the attribute names the tblLanguage column.
    ''' </summary>
    <VSEditor("tblLanguage", "LanguageDsc", MaxLength:=30)>
    Public ReadOnly Property Language_LanguageDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LanguageDsc Value)"
            Else
                Return Language_LanguageLK?.LanguageDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Language_LanguageDsc_Label As String
        Get
            Dim res As String = ""
            ' The label key is "LanguageDsc" with the default "Language", while user code is asked
            ' under the combined name "Language_LanguageDsc".
            If UserGetLabelDsc("Language_LanguageDsc", res) = False Then res = XperiosLanguage.GetLanguageString("LanguageDsc", "Language")
            Return res
        End Get
    End Property

    Public ReadOnly Property Language_LanguageDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Language_LanguageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode, a row whose language has no description, including one with no
                    ' matching entry, hides this field.
                    If ViewMode = ViewModes.View Then
                        If Language_LanguageDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as Language_LanguageDsc for the language code column, whose length the
    ''' attribute limits to 5.
    ''' </summary>
    <VSEditor("tblLanguage", "LanguageCode", MaxLength:=5)>
    Public ReadOnly Property Language_LanguageCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LanguageCode Value)"
            Else
                Return Language_LanguageLK?.LanguageCode
            End If
        End Get
    End Property

    Public ReadOnly Property Language_LanguageCode_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("Language_LanguageCode", res) = False Then res = XperiosLanguage.GetLanguageString("LanguageCode", "Language Code")
            Return res
        End Get
    End Property

    Public ReadOnly Property Language_LanguageCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Language_LanguageCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.View Then
                        ' Nothing from a missing entry compares equal to "", so the code is hidden
                        ' in View mode when no entry is selected.
                        If Language_LanguageCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Only the label and visibility of Language_Archive are defined here, and there is no value
    ''' property for it in this file.
    ''' </summary>
    Public ReadOnly Property Language_Archive_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc("Language_Archive", res) = False Then res = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return res
        End Get
    End Property

    Public ReadOnly Property Language_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Language_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unspecified visibility shows the archive field in every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

    ''' <summary>
    ''' After the base runs, a change to True is pushed up to the collection's parent view model, so
    ''' editing a language row marks the owning item as modified. A change back to False is not
    ''' propagated. The method reads ParentCollection without a Nothing check.
    ''' </summary>
    Public Overrides Sub ModifiedChanged()
        MyBase.ModifiedChanged()
        If Modified = True Then
            If Me.ParentCollection.ParentViewModel IsNot Nothing Then
                Me.ParentCollection.ParentViewModel.Modified = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' The base runs first with the old value. For Title and DescriptionDetail, a row whose
    ''' Language equals the current configuration language holds the source text, so the parent view
    ''' model, which is cast to ProspectusItemViewModel, is told that translations need syncing. Any
    ''' other row is a translation, and its flag tracks emptiness: with configuration language A and
    ''' row language B, setting Title to "" makes TitleRequiresTranslation True, and "Hello" makes
    ''' it False.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)

        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)

        Select Case PropertyName

            Case "Title"
                If Language = XperiosViewModel.CurrentConfiguration.Language Then
                    CType(ParentCollection.ParentViewModel, ProspectusItemViewModel).SyncTranslationsRequired = True
                Else
                    If Title = "" Then
                        TitleRequiresTranslation = True
                    Else
                        TitleRequiresTranslation = False
                    End If
                End If

            Case "DescriptionDetail"
                If Language = XperiosViewModel.CurrentConfiguration.Language Then
                    CType(ParentCollection.ParentViewModel, ProspectusItemViewModel).SyncTranslationsRequired = True
                Else
                    If DescriptionDetail = "" Then
                        DescriptionRequiresTranslation = True
                    Else
                        DescriptionRequiresTranslation = False
                    End If
                End If

        End Select


    End Sub


    ''' <summary>
    ''' Starts as True. In this file it changes only from PropertyModified, so a loaded translation
    ''' row reports that it needs translation until its title is set through the property.
    ''' </summary>
    Private m_TitleRequiresTranslation As Boolean = True

    Public Property TitleRequiresTranslation As Boolean
        Get
            Return m_TitleRequiresTranslation
        End Get
        Set(value As Boolean)
            ' ChangePropertyValue stores the value, and the notification is raised only when the
            ' stored value actually changed.
            If ChangePropertyValue(m_TitleRequiresTranslation, value) Then RaisePropertyChanged("TitleRequiresTranslation")
        End Set
    End Property

    ''' <summary>
    ''' Starts as True and, like the title flag, is updated only by PropertyModified in this file.
    ''' </summary>
    Private m_DescriptionRequiresTranslation As Boolean = True

    Public Property DescriptionRequiresTranslation As Boolean
        Get
            Return m_DescriptionRequiresTranslation
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DescriptionRequiresTranslation, value) Then RaisePropertyChanged("DescriptionRequiresTranslation")
        End Set
    End Property


    ''' <summary>
    ''' Writes straight to the model and raises only the change notification. It bypasses
    ''' ChangePropertyValue, MarkAsModified, the Modified flags and PropertyModified, so neither
    ''' dirty tracking nor the translation flags react. It requires a loaded ItemModel.
    ''' </summary>
    Public Sub SetDescriptionDetail(DescriptionDetail As String)
        ItemModel.DescriptionDetail = DescriptionDetail
        RaisePropertyChanged("DescriptionDetail")
    End Sub

    ''' <summary>
    ''' Same direct write as SetDescriptionDetail, applied to Title, with the same requirement of a
    ''' loaded ItemModel.
    ''' </summary>
    Public Sub SetTitle(Title As String)
        ItemModel.Title = Title
        RaisePropertyChanged("Title")
    End Sub

    ''' <summary>
    ''' When a model is already present, it returns a new reply context without contacting the
    ''' server. Otherwise it loads by ProspectusItemLanguage, which in that state comes from the LK
    ''' view model's "ID" value.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await GetItemAsync(0)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses this row's key with the given mask.
        Return Await GetItemAsync(ProspectusItemLanguage, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before anything else so the hooks that follow can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask


        ' When UpdateRequiredAsync reports False, a new reply context is returned and nothing is
        ' loaded.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded here only for a standalone item, because attached items read the
        ' collection's shared LanguageLK.
        If ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Me.BeforeGetItem()

        Dim RecordModelReplyContext As ServerModelReplyContext(Of ProspectusItemLanguageModel) = Await New ProspectusItemLanguageProxy(UseMaster, False).GetProspectusItemLanguageModelAsync(ID)
        ' A successful call that returns no model is turned into a failure with a not-found error,
        ' and ItemModel is left unchanged. On proxy failure the proxy's reply is returned, also
        ' without touching the model.
        If RecordModelReplyContext.Success = True Then
            If RecordModelReplyContext.Model Is Nothing Then
                RecordModelReplyContext.ResultInformation = ""
                RecordModelReplyContext.Success = False
                RecordModelReplyContext.ErrorContext = New ErrorContext($"ProspectusItemLanguage with ID {ID} not found", "", "")
                Return RecordModelReplyContext.ToServerReplyContext
            End If
            ' The model is assigned before LoadLinkedTablesAsync and AfterGetItemAsync, so both
            ' see the fresh data.
            ItemModel = RecordModelReplyContext.Model

            Await LoadLinkedTablesAsync()

            Await AfterGetItemAsync()

            ' Cleared after the hooks, so property changes made inside them do not leave the row
            ' marked modified.
            Modified = False

        End If

        Return RecordModelReplyContext.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Completes at once with a new reply context, because no linked tables are fetched for this
    ''' type.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Also a no-op override that returns a new reply context, so GetItemAsync continues straight
    ''' to AfterGetItemAsync.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Each step runs only if the previous one succeeded: the before hook, the proxy update, then
    ''' the after hook. The returned context is the first failing one or the after hook's result.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim ReplyContext As ServerReplyContext

        ReplyContext = Await Me.BeforeUpdateUserCodeAsync

        If ReplyContext.Success Then

            Dim p As ProspectusItemLanguageProxy = New ProspectusItemLanguageProxy(UseMaster, False)
            ReplyContext = Await p.UpdateProspectusItemLanguageModelAsync(ItemModel)

            If ReplyContext.Success Then
                ReplyContext = Await Me.AfterUpdateUserCodeAsync
                If ReplyContext.Success = True Then
                    ' Modified is cleared only after the after hook succeeds. The sync push reuses
                    ' the same proxy, and because UpdateLKDataAsync returns no reply, its outcome
                    ' does not change the returned context.
                    Me.Modified = False
                    Await UpdateLKDataAsync(p)
                End If

            End If

        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Chooses its action from the model's state. An added or modified row is copied field by field
    ''' through this view model's getters into a new model and sent to the sync update. A deleted
    ''' row is removed from sync by its key. A row in any other state sends nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ProspectusItemLanguageProxy As ProspectusItemLanguageProxy) As Task

        If ItemModel.WasAddedOrModified() Then
            Dim LKModel As ProspectusItemLanguageModel = New ProspectusItemLanguageModel With {.ProspectusItemLanguage = ProspectusItemLanguage, .ProspectusItem = ProspectusItem, .Language = Language, .Title = Title, .DescriptionDetail = DescriptionDetail}
            Await ProspectusItemLanguageProxy.UpdateProspectusItemLanguageToSyncAsync(True, LKModel)
        ElseIf ItemModel.WasDeleted() Then
            Await ProspectusItemLanguageProxy.DeleteProspectusItemLanguageToSyncAsync(True, ProspectusItemLanguage)
        End If

    End Function

    ''' <summary>
    ''' LookupsLoaded is set before the first await, so a repeated call made while loading is in
    ''' progress skips the reload. On failure an empty list is assigned, so LanguageLK is not
    ''' Nothing after loading. ConfigureAwait(False) lets the continuation run off the calling
    ''' context. LoadLookupsCompletedAsync runs on every call, and the function always returns True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LookupsLoaded = False Then
            LookupsLoaded = True

            Dim LKMRC As ServerLKModelListReplyContext(Of LKLanguageModel)
            Dim LmFm As LKLanguageViewModel
            Dim lst As List(Of LKLanguageViewModel)

            LKMRC = Await New LanguageProxy(UseMaster, False).LanguageLookupAsync("").ConfigureAwait(False)
            lst = New List(Of LKLanguageViewModel)

            If LKMRC.Success Then
                ' Each LKLanguageModel is wrapped in its own LKLanguageViewModel, and the list is
                ' assigned once at the end, so the change notification fires a single time.
                For Each LKItem As LKLanguageModel In LKMRC.ModelList
                    LmFm = New LKLanguageViewModel With {.LKLanguageModel = LKItem}
                    lst.Add(LmFm)
                Next
                LanguageLK = lst
            Else
                LanguageLK = New List(Of LKLanguageViewModel)
            End If
            ' Notifies both the filtered list and Language_DisplayName, so bindings built before
            ' the load refresh.
            RaisePropertyChanged("AvailableLanguageLK")
            RaisePropertyChanged("Language_DisplayName")
        End If

        Await LoadLookupsCompletedAsync()
        Return True
    End Function

End Class
