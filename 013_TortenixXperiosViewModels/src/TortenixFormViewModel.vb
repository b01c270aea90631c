' Presents one form record and its ordered list of form items to the UI, with localised labels,
' tooltips and visibility rules for each column. Column getters read from ItemModel when a full
' record is loaded, else from the lookup view model, else a default; setters write only to
' ItemModel and raise change notifications. GetItemAsync fetches the model through
' TortenixFormProxy, loads the item list into the dependent collection and clears Modified.
' Toolbar buttons map to keys that ProcessCommandAsync handles to add, delete and reorder items or
' open a web preview. SaveDataAsync sends changes to the server, then pushes lookup and sync data
' for the form and each item.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.TortenixCoreEnums

''' <summary>
''' Record-card view model over TortenixFormModel. Its lookup counterpart is reached through
''' LKViewModel, and its child items through TortenixFormItemViewModelCollection.
''' </summary>
Public Class TortenixFormViewModel
    Inherits RecordCardBaseViewModel(Of TortenixFormModel)


#Region "Properties- Dropdown Lists"

    ''' <summary>
    ''' The enum's pairs are sorted by their display text, not by numeric key, so the dropdown lists
    ''' types alphabetically.
    ''' </summary>
    Public ReadOnly Property TortenixFormTypeEnums As IEnumerable(Of KeyValuePair(Of TortenixFormModel.TortenixFormTypeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of TortenixFormModel.TortenixFormTypeEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' The getter finds the pair whose key equals the stored integer type. If none matches,
    ''' FirstOrDefault yields a default pair. The setter converts the key to an integer and writes
    ''' through TortenixFormType, so it does nothing while ItemModel is Nothing.
    ''' </summary>
    Public Property SelectedTortenixFormType As KeyValuePair(Of TortenixFormModel.TortenixFormTypeEnum, String)
        Get
            Return TortenixFormTypeEnums.Where(Function(x) x.Key = TortenixFormType).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of TortenixFormModel.TortenixFormTypeEnum, String))
            TortenixFormType = CInt(value.Key)
        End Set
    End Property
#End Region

#Region "Property- Database Column Vlaues"

    ''' <summary>
    ''' Values come from ItemModel when one is loaded, otherwise from the lookup view model's
    ''' "AllowTeacherToView" column, and are False in design mode or when neither source exists.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public Property AllowTeacherToView As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AllowTeacherToView
                End If
                If LKTortenixFormViewModel IsNot Nothing Then
                    Return LKTortenixFormViewModel.GetValue(Of Boolean)("AllowTeacherToView")
                End If
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs so PropertyModified
                ' receives the before value. PropertyModified is called even when
                ' ChangePropertyValue reports no change.
                Dim ov As Boolean = ItemModel.AllowTeacherToView
                If ChangePropertyValue(Of Boolean)(ItemModel.AllowTeacherToView, value, "AllowTeacherToView") Then RaisePropertyChanged("AllowTeacherToView")
                PropertyModified("AllowTeacherToView", ov, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label wins when UserGetLabelDsc returns True. Otherwise the localised string
    ''' for the key is used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property AllowTeacherToView_Label As String
        Get
            Dim LanguageLabelDsc As String = ""
            If UserGetLabelDsc("AllowTeacherToView", LanguageLabelDsc) Then
                Return LanguageLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            End If
        End Get
    End Property

    Public ReadOnly Property AllowTeacherToView_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. NotSpecified gives True in every view mode,
            ' because the inner Select has only Case Else. Any other enum value gives False.
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("AllowTeacherToView")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AllowTeacherToView_ToolTip As String
        Get
            ' VB string equality treats Nothing as "", so both a missing and an empty user tooltip
            ' fall back to the localised default.
            Dim ToolTip As String = UserDefinedToolTip("AllowTeacherToView")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AllowTeacherToView_ToolTip", "Enter Allow Teacher To View")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' The record's Guid key. From the lookup view model it is read from the "ID" column rather
    ''' than "TortenixForm". Returning Nothing from a Guid getter yields Guid.Empty, the same value
    ''' design mode returns.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixForm")>
    Public Property TortenixForm As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TortenixForm
                End If
                If LKTortenixFormViewModel IsNot Nothing Then
                    Return LKTortenixFormViewModel.GetValue(Of Guid)("ID")
                End If
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim ov As Guid = ItemModel.TortenixForm
                If ChangePropertyValue(Of Guid)(ItemModel.TortenixForm, value, "TortenixForm") Then RaisePropertyChanged("TortenixForm")
                PropertyModified("TortenixForm", ov, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TortenixForm_Label As String
        Get
            Dim LanguageLabelDsc As String = ""
            If UserGetLabelDsc("TortenixForm", LanguageLabelDsc) Then
                Return LanguageLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
            End If
        End Get
    End Property

    Public ReadOnly Property TortenixForm_Visible As Boolean
        Get
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("TortenixForm")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TortenixForm_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TortenixForm")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("TortenixForm_ToolTip", "Enter Tortenix Form")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute limits the description to 100 characters.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public Property TortenixFormDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TortenixFormDsc
                End If
                If LKTortenixFormViewModel IsNot Nothing Then
                    Return LKTortenixFormViewModel.GetValue(Of String)("TortenixFormDsc")
                End If
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so a binding can clear the description only to
            ' "", never to Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim ov As String = ItemModel.TortenixFormDsc
                If ChangePropertyValue(Of String)(ItemModel.TortenixFormDsc, value, "TortenixFormDsc") Then RaisePropertyChanged("TortenixFormDsc")
                PropertyModified("TortenixFormDsc", ov, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TortenixFormDsc_Label As String
        Get
            Dim LanguageLabelDsc As String = ""
            If UserGetLabelDsc("TortenixFormDsc", LanguageLabelDsc) Then
                Return LanguageLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
        End Get
    End Property

    Public ReadOnly Property TortenixFormDsc_Visible As Boolean
        Get
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("TortenixFormDsc")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In read-only mode an empty description hides the field. Because VB
                        ' compares Nothing equal to "", a Nothing description hides it too.
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode : If TortenixFormDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TortenixFormDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TortenixFormDsc")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("TortenixFormDsc_ToolTip", "Enter Tortenix Form")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Text from UserGetFormattedValue wins when that call returns True. Otherwise values 1 to 8
    ''' map to fixed English names, for example 3 gives "Exam Application". Values outside that
    ''' range give "". These texts do not pass through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property TortenixFormType_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If UserGetFormattedValue("TortenixFormType", ReturnValue) Then
                Return ReturnValue
            Else
                Select Case TortenixFormType
                    Case 1 : Return "Audition Application"
                    Case 2 : Return "Event Application"
                    Case 3 : Return "Exam Application"
                    Case 4 : Return "Group Application"
                    Case 5 : Return "Tuition Application"
                    Case 6 : Return "Hire Application"
                    Case 7 : Return "Record Card"
                    Case 8 : Return "Note Of Interest"
                    Case Else : Return ""
                End Select
            End If
        End Get
    End Property
    ''' <summary>
    ''' A nullable integer type code. Design mode shows 1, and with neither a model nor a lookup
    ''' view model the getter returns 0 rather than Nothing.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public Property TortenixFormType As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TortenixFormType
                End If
                If LKTortenixFormViewModel IsNot Nothing Then
                    Return LKTortenixFormViewModel.GetValue(Of Integer?)("TortenixFormType")
                End If
                Return 0
            End If
        End Get
        Set(value As Integer?)
            ' A value without HasValue is dropped. When the value changes,
            ' TortenixFormType_Formatted is also raised, because its text is derived from this
            ' number; setting 5 makes it "Tuition Application".
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                Dim ov As Integer? = ItemModel.TortenixFormType
                If ChangePropertyValue(Of Integer)(ItemModel.TortenixFormType, value.Value, "TortenixFormType") Then
                    RaisePropertyChanged("TortenixFormType")
                    RaisePropertyChanged("TortenixFormType_Formatted")
                End If
                PropertyModified("TortenixFormType", ov, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TortenixFormType_Label As String
        Get
            Dim LanguageLabelDsc As String = ""
            If UserGetLabelDsc("TortenixFormType", LanguageLabelDsc) Then
                Return LanguageLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
        End Get
    End Property

    Public ReadOnly Property TortenixFormType_Visible As Boolean
        Get
            ' The overridden UserCodeCheckVisibility decides the first step here. For example, an
            ' existing record in EditMode gets Hide and so False, while a newly added record in
            ' EditMode gets NotSpecified and falls to True. In read-only mode it gets
            ' NotSpecified, and the type is then hidden only when it equals 0.
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("TortenixFormType")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode : If TortenixFormType = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each of the eight per-option flags checks its own key, "TortenixFormType_" plus the option
    ''' name, through UserCodeCheckVisibility. NotSpecified shows the option with no view-mode
    ''' check, unlike the column-level rules above. The option names match the texts that
    ''' TortenixFormType_Formatted gives for values 1 to 8.
    ''' </summary>
    Public ReadOnly Property TortenixFormType_AuditionApplication_Visible() As Boolean
        Get
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("TortenixFormType_AuditionApplication")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the audition option, keyed on "TortenixFormType_EventApplication".
    ''' </summary>
    Public ReadOnly Property TortenixFormType_EventApplication_Visible() As Boolean
        Get
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("TortenixFormType_EventApplication")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule, keyed on "TortenixFormType_ExamApplication".
    ''' </summary>
    Public ReadOnly Property TortenixFormType_ExamApplication_Visible() As Boolean
        Get
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("TortenixFormType_ExamApplication")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule, keyed on "TortenixFormType_GroupApplication".
    ''' </summary>
    Public ReadOnly Property TortenixFormType_GroupApplication_Visible() As Boolean
        Get
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("TortenixFormType_GroupApplication")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule, keyed on "TortenixFormType_TuitionApplication".
    ''' </summary>
    Public ReadOnly Property TortenixFormType_TuitionApplication_Visible() As Boolean
        Get
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("TortenixFormType_TuitionApplication")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule, keyed on "TortenixFormType_HireApplication".
    ''' </summary>
    Public ReadOnly Property TortenixFormType_HireApplication_Visible() As Boolean
        Get
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("TortenixFormType_HireApplication")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule, keyed on "TortenixFormType_RecordCard".
    ''' </summary>
    Public ReadOnly Property TortenixFormType_RecordCard_Visible() As Boolean
        Get
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("TortenixFormType_RecordCard")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule, keyed on "TortenixFormType_NoteOfInterest".
    ''' </summary>
    Public ReadOnly Property TortenixFormType_NoteOfInterest_Visible() As Boolean
        Get
            Dim ViewModeEnum As CheckVisibilityEnum = UserCodeCheckVisibility("TortenixFormType_NoteOfInterest")
            Select Case ViewModeEnum
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TortenixFormType_ToolTip As String
        Get
            ' A user tooltip, when not empty, replaces the localised "Select the type of use"
            ' default.
            Dim ToolTip As String = UserDefinedToolTip("TortenixFormType")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("TortenixFormType_ToolTip", "Select the type of use")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' GetAbbrv is tried first. When it returns "", the lookup view model's abbreviation is used if
    ''' there is one; otherwise the abbreviation is computed from DisplayName, so it follows the
    ''' description or "Adding New Record".
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                Dim ReturnValue As String = GetAbbrv()
                If ReturnValue = "" Then
                    If LKViewModel Is Nothing Then
                        ReturnValue = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        ReturnValue = LKViewModel.AbbrvDsc
                    End If
                End If
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' GetDisplayName is tried first. With no lookup view model, the description is used, with
    ''' Nothing read as "". If that is still empty and the model was just added, the fixed text
    ''' "Adding New Record" is shown. With a lookup view model, its DisplayName is used instead.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim ReturnValue As String = GetDisplayName()
            If ReturnValue = "" Then
                If LKViewModel Is Nothing Then
                    ReturnValue = If(TortenixFormDsc, "")
                    If ReturnValue = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        ReturnValue = "Adding New Record"
                    End If
                Else
                    ReturnValue = LKViewModel.DisplayName
                End If
            End If
            Return ReturnValue
        End Get
    End Property

#End Region

#Region "Property- Dependant ViewModels"

    ''' <summary>
    ''' Returns the current selected LKTortenixFormViewModel. Will return nothing if not set.
    ''' </summary>
    Public ReadOnly Property LKTortenixFormViewModel As LKTortenixFormViewModel
        Get
            ' DirectCast passes Nothing through unchanged but throws InvalidCastException if
            ' LKViewModel holds any other view model type.
            Return DirectCast(LKViewModel, LKTortenixFormViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Created by DefineDependantViewModels. The members below that read it (current item,
    ''' commands, sequencing and saving) need that step to have run first.
    ''' </summary>
    Public Property TortenixFormItemViewModelCollection As TortenixFormItemViewModelCollection

    ''' <summary>
    ''' The current item lives in the collection, not in this view model. The setter passes "" as
    ''' the property name to ChangePropertyValue and raises only CurrentTortenixFormItemViewModel.
    ''' </summary>
    Public Property CurrentTortenixFormItemViewModel As TortenixFormItemViewModel
        Get
            Return TortenixFormItemViewModelCollection.CurrentListViewModel
        End Get
        Set(value As TortenixFormItemViewModel)
            If ChangePropertyValue(Of TortenixFormItemViewModel)(TortenixFormItemViewModelCollection.CurrentListViewModel, value, "") Then RaisePropertyChanged("CurrentTortenixFormItemViewModel")
        End Set
    End Property

    ''' <summary>
    ''' Stored by SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As TortenixFormViewModel

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Runs only the base constructor. It sets no root or parent view model and does not call
    ''' InitialiseViewModel.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Root, parent and the complex flag are assigned before InitialiseViewModel so they are
    ''' already in place when initialisation runs.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Call Me.InitialiseViewModel()
    End Sub

#End Region

#Region "Processing- ViewModel instantiation and linking"
    ''' <summary>
    ''' The collection receives the root view model and Me as its parent, so items it creates report
    ''' back to this form.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()
        ' Set Dependent List ViewModels
        TortenixFormItemViewModelCollection = New TortenixFormItemViewModelCollection(RootViewModel, Me, True)
    End Sub

    ''' <summary>
    ''' The only reset needed is clearing the item collection, and the function returns True in
    ''' every case.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim ReturnValue As Boolean = True

        'Reset Properties
        TortenixFormItemViewModelCollection.ClearCollection(True)

        Return ReturnValue
    End Function

    ''' <summary>
    ''' DirectCast throws if the parent extract is not a TortenixFormViewModel.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, TortenixFormViewModel)
    End Sub
    ''' <summary>
    ''' Uses the same ClearCollection(True) call as SetLookupValues.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
        TortenixFormItemViewModelCollection.ClearCollection(True)
    End Sub

#End Region

#Region "Processing- Add ModelList Item"

    ''' <summary>
    ''' ItemModel creates the child model, so this requires a loaded record. The new view model is
    ''' built over that model inside the collection, the form is marked modified, and the list is
    ''' refreshed with the last-inserted row selected. Sequence number, label and item type are left
    ''' for the caller to set.
    ''' </summary>
    Public Function AddTortenixFormItem() As TortenixFormItemViewModel
        Dim tModel As TortenixFormItemModel = ItemModel.AddTortenixFormItem

        Dim NewViewModel As TortenixFormItemViewModel = New TortenixFormItemViewModel(TortenixFormItemViewModelCollection, True, tModel, Nothing, False)
        Modified = True

        TortenixFormItemViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.last_inserted)

        Return NewViewModel
    End Function
#End Region

#Region "ListForm Properties"
    ''' <summary>
    ''' This writes through the TortenixForm setter, so it has no effect while ItemModel is
    ''' Nothing.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.TortenixForm = ID
    End Sub
    ''' <summary>
    ''' ListForm_Label and ItemDetail_Label look up the same "ItemList_Label" key, so both show the
    ''' same text.
    ''' </summary>
    Public ReadOnly Property ListForm_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ItemList_Label", "List of Items on Form")
        End Get
    End Property
#End Region

#Region "Items on CreateAllowedValueSet carddetail"
    Public ReadOnly Property ItemDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ItemList_Label", "List of Items on Form")
        End Get
    End Property

    ''' <summary>
    ''' These item-detail captions come straight from XperiosLanguage with an English default;
    ''' unlike the column labels, no UserGetLabelDsc override is consulted.
    ''' </summary>
    Public ReadOnly Property MaxValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("MaxValue_Label", "Maximum Value")
        End Get
    End Property

    Public ReadOnly Property MinValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("MinValue_Label", "Minimum Value")
        End Get
    End Property

    Public ReadOnly Property MaxCharacter_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("MaxCharacter_Label", "Max Character Value")
        End Get
    End Property

    Public ReadOnly Property MinCharacter_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("MinCharacter_Label", "Min Character Value")
        End Get
    End Property

    Public ReadOnly Property ValidationText_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ValidationText_Label", "Validation Text")
        End Get
    End Property

    Public ReadOnly Property ValidFormula_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ValidFormula", "Validation Formula")
        End Get
    End Property
#End Region

#Region "Properties- Miscellaneous"
    ''' <summary>
    ''' GetItemAsync calls this after storing the mask it was passed, so the item-list flag replaces
    ''' that mask. For example, a call with Default_ still fetches and loads with
    ''' TortenixFormItemList.
    ''' </summary>
    Public Overrides Sub BeforeGetItem()
        Me.IncludeDependantsMask = TortenixFormDependantEnum.TortenixFormItemList
    End Sub

    ''' <summary>
    ''' Only "TortenixFormType" gets special treatment; every other name goes to the base rule. In
    ''' read-only mode it returns NotSpecified. In any other mode it reads ItemModel.IsAdded, so a
    ''' record must be loaded. A new record gets NotSpecified and an existing one Hide, which makes
    ''' the type editable only while adding.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As CheckVisibilityEnum
        Select Case PropertyName
            Case "TortenixFormType"
                Select Case ViewMode
                    Case ViewModeEnum.ReadOnlyMode : Return CheckVisibilityEnum.NotSpecified
                    Case Else
                        If ItemModel.IsAdded Then
                            Return CheckVisibilityEnum.NotSpecified
                        Else
                            Return CheckVisibilityEnum.Hide
                        End If
                End Select
            Case Else : Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function
#End Region

#Region "Component based ToolbarButtons (private)"
    ''' <summary>
    ''' The base toolbar is built first, then a separator, the four item-editing buttons, another
    ''' separator and Preview are appended to the shared ToolBarItems list, which is returned.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()
        ' Add Separator
        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "Sep1",
                         .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ' Add Sort Bar Right - Add ListItem
        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "AddItem",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddItemtoForm_ToolTip", "Add Item to Form"),
                         .ButtonPath = "AddItem",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddItem")})

        ' Each VisibleAction is a lambda, so ShowToolBarTool is evaluated again whenever the
        ' toolbar asks, not once here.
        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "DeleteItem",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteItemfromForm_ToolTip", "Delete Item from Form"),
                         .ButtonPath = "DeleteItem",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteItem")})

        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "MoveUp",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("MoveItemup_ToolTip", "Move Item up"),
                         .ButtonPath = "MoveUp",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("MoveUp")})

        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "MoveDown",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("MoveItemDown_ToolTip", "Move Item Down"),
                         .ButtonPath = "MoveDown",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("MoveDown")})

        ' Add Separator
        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "Sep2",
                         .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "Preview",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("PreviewForm_ToolTip", "Preview Form"),
                         .ButtonPath = "Preview",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("Preview")})


        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base answer is computed first but used only for keys not listed below. For the five
        ' item keys this override decides alone: each needs EditMode, so in read-only mode every
        ' one returns False.
        Dim ReturnValue As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        Select Case ToolBarItemKey

            Case "AddItem" : If ViewMode = ViewModeEnum.EditMode Then Return True Else Return False

            ' Delete also needs a current item, which the DeleteItem command reads without its own
            ' check.
            Case "DeleteItem" : If ViewMode = ViewModeEnum.EditMode AndAlso TortenixFormItemViewModelCollection.CurrentListViewModel IsNot Nothing Then Return True Else Return False

            Case "MoveUp" : If ViewMode = ViewModeEnum.EditMode Then Return True Else Return False

            Case "MoveDown" : If ViewMode = ViewModeEnum.EditMode Then Return True Else Return False

            Case "Preview" : If ViewMode = ViewModeEnum.EditMode Then Return True Else Return False

        End Select
        Return ReturnValue

    End Function

    ''' <summary>
    ''' Takes the last matching item in the filtered list's order, not the highest number. No items
    ''' gives 1. A last number of 5 gives 6, and 254 gives 255, which still fits the CByte
    ''' conversion in the AddItem command. A number of 0 or below, or 255 or above, shows an error
    ''' and returns 0, which the caller treats as failure.
    ''' </summary>
    Private Function GetNewSequenceNo() As Integer
        Dim pTortenixFormItemViewModel As TortenixFormItemViewModel = TortenixFormItemViewModelCollection.VmFilteredList.Where(Function(x) x.TortenixForm = TortenixForm).LastOrDefault

        If pTortenixFormItemViewModel IsNot Nothing Then
            If pTortenixFormItemViewModel.SequenceNo <= 0 OrElse pTortenixFormItemViewModel.SequenceNo >= 255 _
                        Then
                DisplayErrorMessage("Add Field Item", "One or more existing items of Tortenix Form Item hold an invalid Sequence Number", True)
                Return 0
            Else
                Return pTortenixFormItemViewModel.SequenceNo + 1
            End If
        Else
            Return 1
        End If

    End Function

    ''' <summary>
    ''' Closes the gap a deletion leaves. With items 1, 2, 3 and 4, deleting 2 makes 3 into 2 and 4
    ''' into 3. The deleted item itself is untouched because the filter is strictly greater than.
    ''' </summary>
    Private Sub Resequence(DeletedSequenceNo As Integer)

        For Each tTortenixFormItemview As TortenixFormItemViewModel In TortenixFormItemViewModelCollection.VmFilteredList.Where(Function(x) x.TortenixForm = Me.TortenixForm AndAlso x.SequenceNo > DeletedSequenceNo)
            tTortenixFormItemview.SequenceNo -= 1
        Next
    End Sub

#End Region

#Region "Commands (specific to ViewModel)"

    ''' <summary>
    ''' Processes Generic Component specific commands
    ''' </summary>
    ''' <param name="Param">The Command paramter related to the command.</param>
    ''' <returns>CommandReplyContext. If Successsful(True).</returns>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' Command keys match the toolbar ButtonPath values; any other key goes to the base
        ' handler.
        Select Case CStr(Param)

            Case "AddItem"
                ' The number is taken before AddTortenixFormItem runs. Once the new item is
                ' added and the list refreshed, it could itself be read as the last item.
                Dim NewSequenceNo As Integer = GetNewSequenceNo()
                ' A 0 means GetNewSequenceNo has already shown its error, so the command fails
                ' without adding an item.
                If NewSequenceNo = 0 Then Return New CommandReplyContext(False)
                Dim NewTortenixFormItem As TortenixFormItemViewModel = AddTortenixFormItem()
                ' The range check in GetNewSequenceNo keeps this value between 1 and 255.
                NewTortenixFormItem.SequenceNo = CByte(NewSequenceNo)
                NewTortenixFormItem.Label = "New Label"
                NewTortenixFormItem.TortenixFormItemType = 1

                ' A second refresh follows the field assignments, then the new item is made
                ' current so the UI selects it.
                TortenixFormItemViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.last_updated)
                Await TortenixFormItemViewModelCollection.SetCurrentListItemAsync(NewTortenixFormItem)
                Return New CommandReplyContext(True)

            Case "DeleteItem"
                ' This relies on a current item existing, which ShowToolBarTool requires before
                ' the Delete button is visible.
                Dim CurrentViewModel As TortenixFormItemViewModel = TortenixFormItemViewModelCollection.CurrentListViewModel
                ' Renumbering happens while the item is still in the list and before DeleteCurrent
                ' removes it.
                Resequence(CurrentViewModel.SequenceNo)
                Modified = True
                TortenixFormItemViewModelCollection.DeleteCurrent()
                Return New CommandReplyContext(True)

            Case "MoveUp"
                Dim CurrentViewModel As TortenixFormItemViewModel = TortenixFormItemViewModelCollection.CurrentListViewModel
                ' With no current item nothing moves, yet the command still reports success.
                CurrentViewModel?.ShuffleFormsUpwards()
                Return New CommandReplyContext(True)

            Case "MoveDown"
                Dim CurrentViewModel As TortenixFormItemViewModel = TortenixFormItemViewModelCollection.CurrentListViewModel
                CurrentViewModel?.ShuffleFormsDownwards()
                Return New CommandReplyContext(True)

            Case "Preview"
                ' The result of UpdateRequiredAsync is not checked, so the preview opens
                ' regardless.
                Await UpdateRequiredAsync()
                ' The address combines the live or test portal address for the customer prefix,
                ' the customer ID in the path and the form Guid as the formid query value.
                Dim Path As String = $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest(), XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Preview/UserForm/{XperiosViewModel.CurrentCustomerModel.CustomerID.ToString}?formid={TortenixForm.ToString}"
                ' UseShellExecute lets the operating system open the address with its default
                ' handler rather than treating it as an executable.
                System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(Path) With {.UseShellExecute = True})
                Return New CommandReplyContext(True)

            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)

        End Select
    End Function

#End Region

#Region "Get Item Definition"

    ''' <summary>
    ''' Stores the ID first because the overload below fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = TortenixFormDependantEnum.Default_) As Task(Of ServerReplyContext)
        ' Set ID 
        Me.ID = ID

        Return Await GetItemAsync(IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Steps run in this order: store the mask, give up with a new empty reply if
    ''' UpdateRequiredAsync returns False, load lookups, let BeforeGetItem adjust the mask, then
    ''' fetch. Only on success is ItemModel replaced, linked tables loaded and AfterGetItemAsync
    ''' run. Modified is cleared last so changes made while loading are not counted as edits.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = TortenixFormDependantEnum.Default_) As Task(Of ServerReplyContext)
        ' Set-up IncludeDependantsMask
        Me.IncludeDependantsMask = IncludeDependantsMask

        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext()
        ' Load Lookup Values
        LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()
        'Get Model Data
        Dim TortenixFormReply As ServerModelReplyContext(Of TortenixFormModel) = Await New TortenixFormProxy(UseMaster, False).GetTortenixFormModelAsync(ID, Me.IncludeDependantsMask)
        If TortenixFormReply.Success Then
            ' A successful call that returns no model is turned into a failure carrying a
            ' not-found message with the ID.
            If TortenixFormReply.Model Is Nothing Then
                TortenixFormReply.ResultInformation = ""
                TortenixFormReply.Success = False
                TortenixFormReply.ErrorContext = New ErrorContext($"TortenixForm with ID {Me.ID} not found", "", "")
                Return TortenixFormReply.ToServerReplyContext
            End If
            ' Update ItemModel
            ItemModel = TortenixFormReply.Model

            ' Load Linked Tables
            Await LoadLinkedTablesAsync()

            ' Carry out any component specific processing
            Await AfterGetItemAsync()

            ' Set modified to false
            Modified = False
        End If

        Return TortenixFormReply.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Does nothing when a lookup view model already exists. The proxy is disposed by Using after
    ''' the call. On failure LKViewModel stays Nothing, and the lookup reply is returned in both
    ''' cases.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext()

        Dim tLKTortenixFormReply As ServerLKModelReplyContext(Of LKTortenixFormModel) = Nothing
        Using tTortenixFormProxy As New TortenixFormProxy(UseMaster, False)
            tLKTortenixFormReply = Await tTortenixFormProxy.TortenixFormLookupItemAsync(ID)

            If tLKTortenixFormReply.Success Then
                LKViewModel = New LKTortenixFormViewModel With {
                    .LKTortenixFormModel = tLKTortenixFormReply.Model
                }

                Await LoadLookupsAsync()

            End If
        End Using

        Return tLKTortenixFormReply

    End Function

    ''' <summary>
    ''' Loads the linked tables required by the ViewModel for viewing and editing
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' A bitwise test of the dependants mask; the items load only when the TortenixFormItemList
        ' bit is set, which BeforeGetItem ensures for calls from GetItemAsync.
        If (IncludeDependantsMask And TortenixFormDependantEnum.TortenixFormItemList) = TortenixFormDependantEnum.TortenixFormItemList Then
            Await TortenixFormItemViewModelCollection.LoadDependantListAsync(ItemModel.TortenixFormItemModels)
            TortenixFormItemViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.last_updated)
        End If

        ' Completes with a new reply context; nothing here reports a failure.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#Region "Save Data (processing shared with Child ViewModels)"
    ''' <summary>
    ''' User code runs before and after the save. The server write and the lookup and sync updates
    ''' happen only when the model is added, modified or deleted. After a successful write, Modified
    ''' is cleared, the form and every item with a model push their sync data, and the model's
    ''' changes are accepted. AfterUpdateProcessUserCodeAsync runs whenever the reply is still
    ''' successful, including when nothing needed saving.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim tServerReplyContext As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()

        If tServerReplyContext.Success Then

            Dim tTortenixFormProxy As TortenixFormProxy = New TortenixFormProxy(UseMaster, False)

            'Save the record card if added, modified or deleted
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                tServerReplyContext = Await BeforeUpdateUserCodeAsync()

                ' UpdateStages is raised before the server call and UpdateProgress after it, so
                ' progress can be shown against stages.
                UpdateStages += 1
                tServerReplyContext = Await tTortenixFormProxy.UpdateTortenixFormModelAsync(ItemModel)
                UpdateProgress += 1

                If tServerReplyContext.Success Then
                    tServerReplyContext = Await AfterUpdateUserCodeAsync()
                    If tServerReplyContext.Success Then
                        Modified = False

                        Dim tLKTortenixFormViewModelCollection As LKTortenixFormViewModelCollection = Nothing
                        ' The console's lookup list is updated only when its display container
                        ' currently holds form lookups. Otherwise Nothing is passed and
                        ' UpdateLKDataAsync only sends sync data.
                        If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKTortenixFormViewModelCollection Then
                            tLKTortenixFormViewModelCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKTortenixFormViewModelCollection)
                        Else
                            tLKTortenixFormViewModelCollection = Nothing
                        End If

                        Await UpdateLKDataAsync(tTortenixFormProxy, tLKTortenixFormViewModelCollection)

                        If tLKTortenixFormViewModelCollection IsNot Nothing Then
                            tLKTortenixFormViewModelCollection.RefreshLookupList()
                        End If

                        Dim TortenixFormItemProxy As New TortenixFormItemProxy(UseMaster, False)
                        ' Each item pushes its own sync data through one shared item proxy; items
                        ' without a model are skipped.
                        For Each tTortenixFormItemViewModel In TortenixFormItemViewModelCollection.VmFilteredList
                            If tTortenixFormItemViewModel.ItemModel IsNot Nothing Then
                                Await tTortenixFormItemViewModel.UpdateLKDataAsync(TortenixFormItemProxy)
                            End If
                        Next

                        TortenixFormItemViewModelCollection.RefreshDependantList()
                        RaisePropertyChanged("LKViewModel")
                        ' Runs after UpdateLKDataAsync and the item loop, both of which read the
                        ' model's WasAdded, WasModified and WasDeleted state.
                        ItemModel.AcceptAllChanges()

                    End If
                End If
            End If

            If tServerReplyContext.Success Then
                tServerReplyContext = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return tServerReplyContext
    End Function

    ''' <summary>
    ''' For an added or modified form, a model with five columns is sent to sync. If a lookup
    ''' collection is given, the fresh lookup row is then added and made current for a new form, or
    ''' swapped into the matching lookup view model for an existing one. For a deleted form, its
    ''' lookup entry is removed first, then the sync delete is sent. The reply contexts are not
    ''' inspected.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TortenixFormProxy As TortenixFormProxy, LKTortenixFormViewModelCollection As LKTortenixFormViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            Dim tReplyContext As ServerReplyContext = Await TortenixFormProxy.UpdateTortenixFormToSyncAsync(True, New TortenixFormModel With {
                .TortenixForm = TortenixForm,
                .TortenixFormDsc = TortenixFormDsc,
                .TortenixFormType = TortenixFormType,
                .AllowTeacherToView = AllowTeacherToView,
                .Archive = Archive
            })

            If LKTortenixFormViewModelCollection IsNot Nothing Then
                Dim tLKTortenixForm As ServerLKModelReplyContext(Of LKTortenixFormModel) = Await TortenixFormProxy.TortenixFormLookupItemAsync(TortenixForm)
                If tLKTortenixForm.Success Then
                    If tLKTortenixForm.Model IsNot Nothing Then

                        Dim tLKTortenixFormModel As LKTortenixFormModel = tLKTortenixForm.Model

                        If ItemModel.WasAdded Then
                            ' Add LKTortenixFormModel to LKTortenixFormViewModelCollection.LK model collection
                            If LKTortenixFormViewModelCollection.VMLK Is Nothing Then Return

                            Dim tLKTortenixFormViewModel As LKTortenixFormViewModel = New LKTortenixFormViewModel With {
                                .LKTortenixFormModel = tLKTortenixFormModel
                            }

                            LKTortenixFormViewModelCollection.VMLK.Add(tLKTortenixFormViewModel)

                            Await LKTortenixFormViewModelCollection.SetCurrentLKViewModelAsync(tLKTortenixFormViewModel)

                        Else
                            ' Update LKTortenixFormModel in LKTortenixFormViewModelCollection.LK model collection
                            If LKTortenixFormViewModelCollection Is Nothing OrElse LKTortenixFormViewModelCollection.VMLK Is Nothing Then Return
                            ' Matches on ID; when no lookup entry matches, nothing is updated.
                            Dim tLKTortenixFormViewModel As LKTortenixFormViewModel = LKTortenixFormViewModelCollection.VMLK.Where(Function(x) x.ID = TortenixForm).FirstOrDefault
                            If tLKTortenixFormViewModel IsNot Nothing Then
                                tLKTortenixFormViewModel.LKTortenixFormModel = tLKTortenixFormModel
                            End If
                        End If
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then
            Dim tLKTortenixFormViewModel As LKTortenixFormViewModel = Nothing

            If LKTortenixFormViewModelCollection IsNot Nothing Then
                tLKTortenixFormViewModel = LKTortenixFormViewModelCollection.VMLK.Where(Function(x) x.ID = TortenixForm).FirstOrDefault
                If tLKTortenixFormViewModel IsNot Nothing Then
                Dim tLKTortenixFormModel As LKTortenixFormModel = tLKTortenixFormViewModel.LKTortenixFormModel
                LKTortenixFormViewModelCollection.VMLK.Remove(tLKTortenixFormViewModel)
                ' The count is taken after removal. An empty filtered list clears the current
                ' lookup; otherwise SetSelectedAsync(-1) is called.
                If LKTortenixFormViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKTortenixFormViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKTortenixFormViewModelCollection.SetSelectedAsync(-1)
                End If
                End If

            End If

            Dim tReplyContext As ServerReplyContext = Await TortenixFormProxy.DeleteTortenixFormToSyncAsync(True, TortenixForm)

        End If
    End Function

    ''' <summary>
    ''' Sends the same sync update or delete as the overload above but touches no lookup collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TortenixFormProxy As TortenixFormProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim tReplyContext As ServerReplyContext = Await TortenixFormProxy.UpdateTortenixFormToSyncAsync(True, New TortenixFormModel With {
                .TortenixForm = TortenixForm,
                .TortenixFormDsc = TortenixFormDsc,
                .TortenixFormType = TortenixFormType,
                .AllowTeacherToView = AllowTeacherToView,
                .Archive = Archive
            })
        ElseIf ItemModel.WasDeleted Then
            Dim tReplyContext As ServerReplyContext = Await TortenixFormProxy.DeleteTortenixFormToSyncAsync(True, TortenixForm)
        End If
    End Function

#End Region

#Region "Load Lookups"
    ''' <summary>
    ''' This form has no lookup tables to load, so the flag is set and True is returned.
    ''' GetItemAsync also assigns that True to LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'Assign LookupsLoaded = True when Lookups processing is complete.
        LookupsLoaded = True


        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
