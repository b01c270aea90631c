' Backs a prospectus record card. Each prospectus field is a bindable property with companion
' label, visibility and tool tip properties, and reads from the loaded ProspectusModel, or else
' from the LK view model. Business type, school category and school type lookup lists are fetched
' once and filtered for pickers, and read-only call-through properties expose columns of the
' chosen lookup rows. Field edits pass through ChangePropertyValue, RaisePropertyChanged and then
' PropertyModified, which clears the school fields when the business type is not a school and
' keeps the child prospectus item collection in step. Loading fills the lookups, then the record,
' then its item collection; saving writes the prospectus, pushes a sync copy, updates the shared
' LK list, then saves the child items.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.CoreFunctions
Imports System.Linq
Imports System.Collections.Generic
Imports VelneNor.SDKCore


Partial Public Class ProspectusViewModel
    Inherits RecordCardBaseViewModel(Of ProspectusModel)

    ''' <summary>
    ''' Holds whatever SetParentExtractViewModel receives, through the private
    ''' ParentExtractViewModel property.
    ''' </summary>
    Private _ParentExtractViewModel As ProspectusViewModel

#Region "Controlling Properties"

#Region "Call Through to LK Object"

    ''' <summary>
    ''' The getter falls back in a fixed order: design mode gives a placeholder, then the full
    ''' ItemModel, then the lighter LK view model read by column name, and finally False when
    ''' neither is loaded.
    ''' </summary>
    <VSEditor("tblProspectus", "Assignable")>
    Public Property Assignable As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Assignable
            ElseIf LKProspectusViewModel IsNot Nothing Then
                Return LKProspectusViewModel.GetValue(Of Boolean)("Assignable")
            End If
            Return False
        End Get
        Set(Value As Boolean)
            ' Assignments are ignored until a full ItemModel is loaded, so a card showing only LK
            ' data cannot be edited through these setters.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Assignable
                Dim Modified = ChangePropertyValue(ItemModel.Assignable, Value, "Assignable")
                If Modified Then
                    RaisePropertyChanged("Assignable")
                End If
                ' PropertyModified runs on every assignment, even when ChangePropertyValue reports
                ' no change, so the side effects in this class's PropertyModified override also
                ' run for a repeated value. It receives the value from before the change.
                PropertyModified("Assignable", OldValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-supplied label wins when UserGetLabelDsc returns True and fills LabelStr. Otherwise
    ''' the language table is asked for the key "Assignable", with the English text as the default.
    ''' Every other _Label property below follows this pattern.
    ''' </summary>
    Public ReadOnly Property Assignable_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("Assignable", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("Assignable", "Assignable")
        End Get
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility decides first: Hide and Show are final, and any value outside the
    ''' three known ones hides the field. Only Notspecified falls through to the view mode rules
    ''' below. Every other _Visible property uses this two-stage shape.
    ''' </summary>
    Public ReadOnly Property Assignable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Assignable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only Case Else, so Notspecified always shows the
                    ' field. For Assignable, the UserCodeCheckVisibility override below returns
                    ' Notspecified only in read-only mode, for a new record or when no model is
                    ' loaded. An existing record in edit mode therefore gets Hide and this
                    ' property returns False.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip in this class returns fixed text for "Assignable", so that text is what
    ''' this property returns. The language lookup is used only when the override returns an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property Assignable_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Assignable")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Assignable_ToolTip", "Enter Assignable")
            End If
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblProspectus", "BusinessType")>
    Public Property BusinessType As Guid
        Get
            ' Design mode returns a constant so a designer surface never touches ItemModel or the
            ' LK view model.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.BusinessType
            ElseIf LKProspectusViewModel IsNot Nothing Then
                Return LKProspectusViewModel.GetValue(Of Guid)("BusinessType")
            End If
            Return Nothing
        End Get
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.BusinessType
                Dim Modified = ChangePropertyValue(ItemModel.BusinessType, Value, "BusinessType")
                If Modified Then
                    RaisePropertyChanged("BusinessType")
                    ' The dependent BusinessType_BusinessTypeLK notification is raised only on a
                    ' real change, so bindings on the business type call-through columns re-read
                    ' them for the new Guid.
                    RaisePropertyChanged("BusinessType_BusinessTypeLK")
                End If
                ' PropertyModified for "BusinessType" checks the new row's category and may clear
                ' SchoolType and SchoolCategory. By then ItemModel already holds the new value.
                PropertyModified("BusinessType", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property BusinessType_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("BusinessType", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
        End Get
    End Property

    Public ReadOnly Property BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("BusinessType")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("BusinessType_ToolTip", "Enter Business Type")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' This property is the record's own key. SetRecordID writes it, and
    ''' LoadProspectusItemLookupAsync and UpdateLKDataAsync read it.
    ''' </summary>
    <VSEditor("tblProspectus", "Prospectus")>
    Public Property Prospectus As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Prospectus
            ElseIf LKProspectusViewModel IsNot Nothing Then
                ' The LK view model stores the key under the column name "ID", not "Prospectus",
                ' so the lookup uses a different name from the model property.
                Return LKProspectusViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Prospectus
                Dim Modified = ChangePropertyValue(ItemModel.Prospectus, Value, "Prospectus")
                If Modified Then
                    RaisePropertyChanged("Prospectus")
                End If
                PropertyModified("Prospectus", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property Prospectus_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("Prospectus", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
        End Get
    End Property

    Public ReadOnly Property Prospectus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Prospectus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Prospectus_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Prospectus")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Prospectus_ToolTip", "Enter Prospectus")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is declared on the editor attribute, and this setter applies no length check of
    ''' its own.
    ''' </summary>
    <VSEditor("tblProspectus", "ProspectusDsc", MaxLength:=100)>
    Public Property ProspectusDsc As String
        Get
            If IsDesignMode Then
                Return "(ProspectusDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ProspectusDsc
            ElseIf LKProspectusViewModel IsNot Nothing Then
                Return LKProspectusViewModel.GetValue(Of String)("ProspectusDsc")
            End If
            Return Nothing
        End Get
        Set(Value As String)
            ' A Nothing value is dropped before the model is touched, so binding Nothing leaves
            ' the description unchanged and PropertyModified is not called. An empty string is
            ' still stored.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue = ItemModel.ProspectusDsc
                    Dim Modified = ChangePropertyValue(ItemModel.ProspectusDsc, Value, "ProspectusDsc")
                    If Modified Then
                        RaisePropertyChanged("ProspectusDsc")
                    End If
                    PropertyModified("ProspectusDsc", OldValue)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ProspectusDsc_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("ProspectusDsc", LabelStr) Then
                Return LabelStr
            End If


            ' The label default here is "Prospectus" rather than the property name, so the
            ' description field and the key field show the same text unless the language table or
            ' user code changes one.
            Return XperiosLanguage.GetLanguageString("ProspectusDsc", "Prospectus")
        End Get
    End Property

    Public ReadOnly Property ProspectusDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' The VB string "=" operator treats Nothing as equal to "", so in
                            ' read-only mode the description is hidden both when it is Nothing and
                            ' when it is empty. In any other view mode it is shown.
                            If ProspectusDsc = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProspectusDsc_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ProspectusDsc")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ProspectusDsc_ToolTip", "Enter Prospectus")
            End If
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblProspectus", "SchoolCategory")>
    Public Property SchoolCategory As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A Nothing in the model is passed on as Nothing. It is never turned into a
                ' default Guid, so SchoolCategory_IsChecked can rely on HasValue.
                If ItemModel.SchoolCategory Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.SchoolCategory
                End If
            ElseIf LKProspectusViewModel IsNot Nothing Then
                Return LKProspectusViewModel.GetValue(Of Guid?)("SchoolCategory")
            End If
            Return Nothing
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.SchoolCategory
                Dim Modified = ChangePropertyValue(ItemModel.SchoolCategory, Value, "SchoolCategory")
                If Modified Then
                    RaisePropertyChanged("SchoolCategory")
                    ' SchoolCategory_Visible is raised together with the value, because in
                    ' read-only mode visibility depends on whether a category is set.
                    ' SchoolCategory_SchoolCategoryLK is raised so the selected lookup row follows
                    ' the Guid.
                    RaisePropertyChanged("SchoolCategory_Visible")
                    RaisePropertyChanged("SchoolCategory_SchoolCategoryLK")
                End If
                PropertyModified("SchoolCategory", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolCategory_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("SchoolCategory", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
        End Get
    End Property

    ''' <summary>
    ''' Binds a check box to whether a category is set: the getter is just SchoolCategory.HasValue.
    ''' </summary>
    Public Property SchoolCategory_IsChecked As Boolean
        Get
            Return SchoolCategory.HasValue
        End Get
        Set(value As Boolean)
            ' The state from before the change is captured so PropertyModified gets the old
            ' Boolean even though the real change goes through SchoolCategory.
            Dim OriginalValue As Boolean = SchoolCategory.HasValue
            ' Unchecking clears the category through the SchoolCategory setter, so its own
            ' notifications and PropertyModified("SchoolCategory") run as well.
            If value = False Then
                SchoolCategory = Nothing
            ElseIf AvailableSchoolCategoryLK.Count = 0 Then
                DisplayMessage("Select " & SchoolCategory_Label, "No 'School Categorys' found. Please close this form and define at least one 'School Category' in order to select this option")
            Else
                ' Checking picks the first entry of the filtered lookup list as the default
                ' selection. With categories A and B available, ticking the box selects A.
                SchoolCategory_SchoolCategoryLK = AvailableSchoolCategoryLK(0)
                RaisePropertyChanged("SchoolCategory_SchoolCategoryLK")
            End If
            RaisePropertyChanged("SchoolCategory_IsChecked")
            RaisePropertyChanged("SchoolCategory_Visible")

            ' "SchoolCategory_IsChecked" is not one of the names the PropertyModified override
            ' handles, so only the base handling runs for it.
            PropertyModified("SchoolCategory_IsChecked", OriginalValue)
        End Set
    End Property

    Public ReadOnly Property SchoolCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Comparing a Guid? with Is Nothing tests HasValue, so in read-only
                            ' mode an unset category is hidden. When user code returns Hide this
                            ' branch is never reached.
                            If SchoolCategory Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("SchoolCategory")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("SchoolCategory_ToolTip", "Enter School Category")
            End If
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblProspectus", "SchoolType")>
    Public Property SchoolType As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Works like SchoolCategory: a Nothing school type stays Nothing, so
                ' SchoolType_IsChecked reads HasValue directly.
                If ItemModel.SchoolType Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.SchoolType
                End If
            ElseIf LKProspectusViewModel IsNot Nothing Then
                Return LKProspectusViewModel.GetValue(Of Guid?)("SchoolType")
            End If
            Return Nothing
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.SchoolType
                Dim Modified = ChangePropertyValue(ItemModel.SchoolType, Value, "SchoolType")
                If Modified Then
                    RaisePropertyChanged("SchoolType")
                    ' Read-only visibility depends on whether a value is present, so visibility is
                    ' refreshed with the value.
                    RaisePropertyChanged("SchoolType_Visible")
                    RaisePropertyChanged("SchoolType_SchoolTypeLK")
                End If
                PropertyModified("SchoolType", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolType_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("SchoolType", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("SchoolType", "School Type")
        End Get
    End Property

    Public Property SchoolType_IsChecked As Boolean
        Get
            Return SchoolType.HasValue
        End Get
        Set(value As Boolean)
            ' Mirrors SchoolCategory_IsChecked. Unchecking clears through the setter, an empty
            ' lookup list only shows a message, and checking selects the first available school
            ' type.
            Dim OriginalValue As Boolean = SchoolType.HasValue
            If value = False Then
                SchoolType = Nothing
            ElseIf AvailableSchoolTypeLK.Count = 0 Then
                DisplayMessage("Select " & SchoolType_Label, "No 'School Types' found. Please close this form and define at least one 'School Type' in order to select this option")
            Else
                SchoolType_SchoolTypeLK = AvailableSchoolTypeLK(0)
                RaisePropertyChanged("SchoolType_SchoolTypeLK")
            End If
            RaisePropertyChanged("SchoolType_IsChecked")
            RaisePropertyChanged("SchoolType_Visible")

            PropertyModified("SchoolType_IsChecked", OriginalValue)
        End Set
    End Property

    Public ReadOnly Property SchoolType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' In read-only mode a record without a school type hides this field,
                            ' unless user code has already returned Show or Hide.
                            If SchoolType Is Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolType_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("SchoolType")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("SchoolType_ToolTip", "Enter School Type")
            End If
            Return strToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Order of precedence: design placeholder, then the user abbreviation from GetAbbrv, then the
    ''' LK view model's abbreviation, and last an abbreviation built from DisplayName when no LK
    ''' view model exists.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then
                Return "AB"
            Else
                Dim strAbbrv As String = GetAbbrv()
                If strAbbrv = "" Then
                    If LKViewModel Is Nothing Then
                        Return GetAbbreviation(DisplayName)
                    Else
                        Return LKViewModel.AbbrvDsc
                    End If
                End If
                Return strAbbrv
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user display name from GetDisplayName wins. When it is empty and an LK view model exists,
    ''' that view model's name is used. Otherwise the description is used, with Nothing treated as
    ''' "". A newly added record with no description shows "Adding New Record", and an existing
    ''' record with no description shows "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strDisplayName As String = GetDisplayName()
            If strDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    strDisplayName = If(ProspectusDsc Is Nothing, "", ProspectusDsc)
                    If strDisplayName = "" Then
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                            strDisplayName = "Adding New Record"
                        End If
                    End If
                Else
                    strDisplayName = LKViewModel.DisplayName
                End If
            End If
            Return strDisplayName
        End Get
    End Property

    ''' <summary>
    ''' DirectCast passes Nothing through unchanged, so this is Nothing until an LK view model is
    ''' set. It throws InvalidCastException if LKViewModel holds any other type.
    ''' </summary>
    Public ReadOnly Property LKProspectusViewModel As LKProspectusViewModel
        Get
            Return DirectCast(LKViewModel, LKProspectusViewModel)
        End Get
    End Property

    Private Property ParentExtractViewModel As ProspectusViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As ProspectusViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property


#End Region

#Region "Initialisation"

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' The root, the parent and the complex flag are set before InitialiseViewModel, so
    ''' initialisation can see them. The parameterless constructor above skips all of this.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Stores the given view model in the private ParentExtractViewModel property.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' Overridden with no body, so clearing dependency lists does nothing for this view model.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' Goes through the Prospectus setter, so the ID is ignored when no ItemModel is loaded. When
    ''' one is loaded, the normal change notifications and PropertyModified run.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.Prospectus = ID
    End Sub

#End Region

#Region "LK Field Loading"

    Public Property BusinessTypeLK As List(Of LKBusinessTypeViewModel)

    ''' <summary>
    ''' Nothing until LoadLookupsAsync has run. After that it is the full list passed through
    ''' FilterLookup under the property name "BusinessType". A failed fetch leaves an empty list,
    ''' not Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableBusinessTypeLK As List(Of LKBusinessTypeViewModel)
        Get
            If BusinessTypeLK IsNot Nothing Then
                Return FilterLookup("BusinessType", BusinessTypeLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property SchoolCategoryLK As List(Of LKSchoolCategoryViewModel)

    ''' <summary>
    ''' Same as AvailableBusinessTypeLK but for school categories. SchoolCategory_IsChecked reads
    ''' its Count and first item.
    ''' </summary>
    Public ReadOnly Property AvailableSchoolCategoryLK As List(Of LKSchoolCategoryViewModel)
        Get
            If SchoolCategoryLK IsNot Nothing Then
                Return FilterLookup("SchoolCategory", SchoolCategoryLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property SchoolTypeLK As List(Of LKSchoolTypeViewModel)

    ''' <summary>
    ''' Same as AvailableBusinessTypeLK but for school types. SchoolType_IsChecked reads its Count
    ''' and first item.
    ''' </summary>
    Public ReadOnly Property AvailableSchoolTypeLK As List(Of LKSchoolTypeViewModel)
        Get
            If SchoolTypeLK IsNot Nothing Then
                Return FilterLookup("SchoolType", SchoolTypeLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Fetches the three lookup lists one after another and wraps each returned model in its LK
    ''' view model. Whether or not anything was fetched, it then runs LoadLookupsCompletedAsync and
    ''' returns True, so a failed fetch never shows up in the result.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the first Await, so a second call made while this one is
            ' still fetching skips the fetch. It still runs LoadLookupsCompletedAsync, even though
            ' the lists may not be filled yet.
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the rest of the method resume off the caller's
            ' synchronization context. The property assignments and notifications that follow may
            ' therefore run on a thread pool thread.
            Dim BusinessTypeReply = Await New BusinessTypeProxy(UseMaster, False).BusinessTypeLookupAsync("").ConfigureAwait(False)
            Dim BusinessTypeList As New List(Of LKBusinessTypeViewModel)
            If BusinessTypeReply.Success Then
                For Each LKModel As LKBusinessTypeModel In BusinessTypeReply.ModelList
                    BusinessTypeList.Add(New LKBusinessTypeViewModel With {.LKBusinessTypeModel = LKModel})
                Next
                BusinessTypeLK = BusinessTypeList
            Else
                ' A failed reply leaves an empty list rather than Nothing. The Available...
                ' properties then return an empty filtered list, and the IsChecked setters show
                ' their "none found" message instead of failing on Nothing.
                BusinessTypeLK = New List(Of LKBusinessTypeViewModel)
            End If
            RaisePropertyChanged("AvailableBusinessTypeLK")
            RaisePropertyChanged("BusinessType_DisplayName")

            Dim SchoolCategoryReply = Await New SchoolCategoryProxy(UseMaster, False).SchoolCategoryLookupAsync("").ConfigureAwait(False)
            Dim SchoolCategoryList As New List(Of LKSchoolCategoryViewModel)
            If SchoolCategoryReply.Success Then
                For Each LKModel As LKSchoolCategoryModel In SchoolCategoryReply.ModelList
                    SchoolCategoryList.Add(New LKSchoolCategoryViewModel With {.LKSchoolCategoryModel = LKModel})
                Next
                SchoolCategoryLK = SchoolCategoryList
            Else
                SchoolCategoryLK = New List(Of LKSchoolCategoryViewModel)
            End If
            ' The filtered list and the display name bound to this lookup are refreshed as soon as
            ' each list is set, without waiting for the other lookups.
            RaisePropertyChanged("AvailableSchoolCategoryLK")
            RaisePropertyChanged("SchoolCategory_DisplayName")

            Dim SchoolTypeReply = Await New SchoolTypeProxy(UseMaster, False).SchoolTypeLookupAsync("").ConfigureAwait(False)
            Dim SchoolTypeList As New List(Of LKSchoolTypeViewModel)
            If SchoolTypeReply.Success Then
                For Each LKModel As LKSchoolTypeModel In SchoolTypeReply.ModelList
                    SchoolTypeList.Add(New LKSchoolTypeViewModel With {.LKSchoolTypeModel = LKModel})
                Next
                SchoolTypeLK = SchoolTypeList
            Else
                SchoolTypeLK = New List(Of LKSchoolTypeViewModel)
            End If
            RaisePropertyChanged("AvailableSchoolTypeLK")
            RaisePropertyChanged("SchoolType_DisplayName")
        End If
        ' Runs on every call, including repeat calls that skip the fetch, so visibility is
        ' re-evaluated each time lookups are requested.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#End Region

#Region "Call Through Properties to Read Only Fields"

    Private m_BusinessType_BusinessTypeLK As LKBusinessTypeViewModel


    ''' <summary>
    ''' Reads a column of the selected business type lookup row. The null-conditional operator gives
    ''' Nothing when no row is selected.
    ''' </summary>
    <VSEditor("tblBusinessType", "BusinessTypeDsc", MaxLength:=30)>
    Public ReadOnly Property BusinessType_BusinessTypeDsc As String
        Get
            If IsDesignMode Then
                Return "(BusinessTypeDsc Value)"
            End If
            Return BusinessType_BusinessTypeLK?.BusinessTypeDsc
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeDsc_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("BusinessType_BusinessTypeDsc", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("BusinessTypeDsc", "Business Type")
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' With no selected business type row the description is Nothing, which
                            ' VB "=" treats as "". In read-only mode this column is then hidden.
                            If BusinessType_BusinessTypeDsc = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblBusinessType", "BusinessTypeCategory")>
    Public ReadOnly Property BusinessType_BusinessTypeCategory As Int32
        Get
            If IsDesignMode Then
                Return 1
            End If
            ' The category comes from the selected lookup row. It drives the school field rules in
            ' UserCodeCheckVisibility and PropertyModified, where only the School value allows a
            ' school type and category.
            Return BusinessType_BusinessTypeLK?.BusinessTypeCategory
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeCategory_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' User code may supply the formatted text. Otherwise the numeric category is mapped to
            ' a fixed English word, and any value outside the nine listed categories formats as
            ' "".
            If UserGetFormattedValue("BusinessType_BusinessTypeCategory", strFormatted) Then
                Return strFormatted
            End If


            ' Example: a business type row whose category equals BusinessTypeCategoryEnum.Charity
            ' formats as "Charity". A category number missing from the enum falls to Case Else and
            ' gives "".
            Select Case BusinessType_BusinessTypeCategory
                Case TortenixPluginCoreEnums.BusinessTypeCategoryEnum.School : Return "School"
                Case TortenixPluginCoreEnums.BusinessTypeCategoryEnum.Charity : Return "Charity"
                Case TortenixPluginCoreEnums.BusinessTypeCategoryEnum.Business : Return "Business"
                Case TortenixPluginCoreEnums.BusinessTypeCategoryEnum.College : Return "College"
                Case TortenixPluginCoreEnums.BusinessTypeCategoryEnum.Conservatoire : Return "Conservatoire"
                Case TortenixPluginCoreEnums.BusinessTypeCategoryEnum.Choir : Return "Choir"
                Case TortenixPluginCoreEnums.BusinessTypeCategoryEnum.Club : Return "Club"
                Case TortenixPluginCoreEnums.BusinessTypeCategoryEnum.Group : Return "Group"
                Case TortenixPluginCoreEnums.BusinessTypeCategoryEnum.Orchestra : Return "Orchestra"
                Case Else : Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeCategory_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("BusinessType_BusinessTypeCategory", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("BusinessTypeCategory", "Business Type Category")
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' For an Int32, "= Nothing" compares with 0. In read-only mode a
                            ' category of 0 hides this column, while any other number shows it.
                            If BusinessType_BusinessTypeCategory = Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each per-category visibility flag is decided only by user code. Notspecified shows it
    ''' whatever the view mode, unlike the field-level flags above.
    ''' </summary>
    Public ReadOnly Property BusinessType_BusinessTypeCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeCategory_Charity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Charity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeCategory_Business_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Business")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeCategory_College_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_College")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeCategory_Conservatoire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Conservatoire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeCategory_Choir_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Choir")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeCategory_Club_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Club")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeCategory_Group_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Group")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_BusinessTypeCategory_Orchestra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Orchestra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BusinessType_Archive_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("BusinessType_Archive", LabelStr) Then
                Return LabelStr
            End If


            ' The three Archive labels share the single language key "Archive". They are told
            ' apart only by the user label keys BusinessType_Archive, SchoolCategory_Archive and
            ' SchoolType_Archive.
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property BusinessType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Private m_SchoolCategory_SchoolCategoryLK As LKSchoolCategoryViewModel


    ''' <summary>
    ''' Reads a column of the selected school category lookup row. It gives Nothing when no row is
    ''' selected, and its visibility below hides it in read-only mode in that case.
    ''' </summary>
    <VSEditor("tblSchoolCategory", "SchoolCategoryDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolCategory_SchoolCategoryDsc As String
        Get
            If IsDesignMode Then
                Return "(SchoolCategoryDsc Value)"
            End If
            Return SchoolCategory_SchoolCategoryLK?.SchoolCategoryDsc
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_SchoolCategoryDsc_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("SchoolCategory_SchoolCategoryDsc", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("SchoolCategoryDsc", "School Category")
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_SchoolCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolCategory_SchoolCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            If SchoolCategory_SchoolCategoryDsc = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_Archive_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("SchoolCategory_Archive", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolCategory_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Private m_SchoolType_SchoolTypeLK As LKSchoolTypeViewModel


    <VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolType_SchoolTypeDsc As String
        Get
            If IsDesignMode Then
                Return "(SchoolTypeDsc Value)"
            End If
            ' Gives Nothing when no school type lookup row is selected, which
            ' SchoolType_SchoolTypeDsc_Visible treats as empty in read-only mode.
            Return SchoolType_SchoolTypeLK?.SchoolTypeDsc
        End Get
    End Property

    Public ReadOnly Property SchoolType_SchoolTypeDsc_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("SchoolType_SchoolTypeDsc", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("SchoolTypeDsc", "School Type")
        End Get
    End Property

    Public ReadOnly Property SchoolType_SchoolTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolType_SchoolTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            If SchoolType_SchoolTypeDsc = "" Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSchoolType", "SchoolYearFrom")>
    Public ReadOnly Property SchoolType_SchoolYearFrom As Int32
        Get
            If IsDesignMode Then
                Return 1
            End If
            ' The from-year column of the selected school type row.
            Return SchoolType_SchoolTypeLK?.SchoolYearFrom
        End Get
    End Property

    Public ReadOnly Property SchoolType_SchoolYearFrom_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("SchoolType_SchoolYearFrom", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("SchoolYearFrom", "School Year From")
        End Get
    End Property

    Public ReadOnly Property SchoolType_SchoolYearFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolType_SchoolYearFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' As with the category, "= Nothing" on an Int32 means 0. A school type
                            ' whose from-year is 0 is hidden in read-only mode, while year 1 or
                            ' above is shown.
                            If SchoolType_SchoolYearFrom = Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSchoolType", "SchoolYearTo")>
    Public ReadOnly Property SchoolType_SchoolYearTo As Int32
        Get
            If IsDesignMode Then
                Return 1
            End If
            ' The to-year column of the selected school type row, with the same read-only rule as
            ' the from-year: 0 hides it.
            Return SchoolType_SchoolTypeLK?.SchoolYearTo
        End Get
    End Property

    Public ReadOnly Property SchoolType_SchoolYearTo_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("SchoolType_SchoolYearTo", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("SchoolYearTo", "School Year To")
        End Get
    End Property

    Public ReadOnly Property SchoolType_SchoolYearTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolType_SchoolYearTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            If SchoolType_SchoolYearTo = Nothing Then
                                Return False
                            End If
                        Case Else
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolType_Archive_Label As String
        Get
            Dim LabelStr As String = ""
            If UserGetLabelDsc("SchoolType_Archive", LabelStr) Then
                Return LabelStr
            End If


            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property SchoolType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Backing field for the child prospectus item collection. LoadProspectusItemLookupAsync
    ''' replaces it with a new collection each time the record's data is initialised.
    ''' </summary>
    Private m_ProspectusItemViewModelCollection As ProspectusItemViewModelCollection
    Public Property ProspectusItemViewModelCollection As ProspectusItemViewModelCollection
        Get
            Return m_ProspectusItemViewModelCollection
        End Get
        Set(value As ProspectusItemViewModelCollection)
            ' ChangePropertyValue is given no property name, so the notification is raised here by
            ' hand, and only when the reference actually changes.
            If ChangePropertyValue(m_ProspectusItemViewModelCollection, value, "") Then
                RaisePropertyChanged("ProspectusItemViewModelCollection")
            End If
        End Set
    End Property

    Public ReadOnly Property IconColour As TortenixCoreEnums.StandardColoursEnum
        Get
            ' Without an LK view model the icon uses a fixed standard colour. Otherwise it uses
            ' the lookup row's colour. PropertyModified raises this property when Assignable
            ' changes.
            If LKProspectusViewModel Is Nothing Then Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast2
            Return LKProspectusViewModel.LookupIconColour
        End Get
    End Property

    ''' <summary>
    ''' Gives Assignable a fixed explanatory tool tip. Every other property falls back to the base
    ''' lookup, and when that returns "" the _ToolTip properties use the language table.
    ''' </summary>
    Public Overrides Function UserDefinedToolTip(PropertyName As String) As String
        Select Case PropertyName
            Case "Assignable"
                Return "Make assignable if this prospectus is intended to be assigned to one or more schools or centres. Leave unset if this prospectus will be available to all applicants"
        End Select
        Return MyBase.UserDefinedToolTip(PropertyName)
    End Function

    ''' <summary>
    ''' Each setter and IsChecked setter calls this hook after writing to the model. It handles
    ''' cross-field effects for a few names, then always forwards to the base so the record is still
    ''' marked modified when SetModified is True.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case "Assignable"
                RaisePropertyChanged("IconColour")
                RaisePropertyChanged("SchoolType_Visible")
                RaisePropertyChanged("SchoolCategory_Visible")
                ' The child item collection receives the new Assignable flag. Raising a change
                ' with an empty property name follows the INotifyPropertyChanged convention for
                ' "all properties", so the current item re-reads everything that depends on it.
                ProspectusItemViewModelCollection.Assignable = Assignable
                If ProspectusItemViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    ProspectusItemViewModelCollection.CurrentListViewModel.RaisePropertyChanged("")
                End If
            Case "SchoolCategory", "SchoolType"
                If ProspectusItemViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    ProspectusItemViewModelCollection.CurrentListViewModel.RaisePropertyChanged("")
                End If
            Case "BusinessType"
                ' Example: choosing a business type whose category is Charity fails this test.
                ' SchoolType and SchoolCategory are then set to Nothing through their setters,
                ' which re-enter this method under their own names and refresh the current item.
                ' When the category is School, any existing school values are kept.
                If BusinessType_BusinessTypeCategory <> TortenixPluginCoreEnums.BusinessTypeCategoryEnum.School Then
                    SchoolType = Nothing
                    SchoolCategory = Nothing
                End If
                ' Visibility is raised whatever the category, because UserCodeCheckVisibility for
                ' both school fields depends on the business type category.
                RaisePropertyChanged("SchoolType_Visible")
                RaisePropertyChanged("SchoolCategory_Visible")
                If ProspectusItemViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    ProspectusItemViewModelCollection.CurrentListViewModel.RaisePropertyChanged("")
                End If
        End Select
        ' The base call comes last, so it sees the school fields already cleared by the
        ' BusinessType case.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub

    ''' <summary>
    ''' Each view mode change is passed to the child collection, so its editing tools and fields
    ''' follow the record card. Nothing is passed on before the collection exists.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        MyBase.ViewModeChanged()
        If ProspectusItemViewModelCollection IsNot Nothing Then
            ProspectusItemViewModelCollection.ViewMode = ViewMode
        End If
    End Sub

    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "Assignable"
                ' Assignable is offered only in read-only mode, before any model is loaded, or on
                ' a newly added record. An existing record in edit mode hides it, so the flag can
                ' be set only while the record is new.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode OrElse ItemModel Is Nothing OrElse ItemModel.IsAdded Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "SchoolType", "SchoolCategory"
                ' Example: Assignable False with a School category returns Notspecified, so
                ' SchoolType_Visible falls through to the view mode check. Assignable True, or any
                ' other category, returns Hide.
                If Assignable = False AndAlso BusinessType_BusinessTypeCategory = TortenixPluginCoreEnums.BusinessTypeCategoryEnum.School Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

    ''' <summary>
    ''' These three visibility flags depend on Assignable and the business type category, which can
    ''' read differently once lookups are loaded, so they are re-raised before the base completion
    ''' runs.
    ''' </summary>
    Public Overrides Function LoadLookupsCompletedAsync() As Task(Of Boolean)
        RaisePropertyChanged("Assignable_Visible")
        RaisePropertyChanged("SchoolType_Visible")
        RaisePropertyChanged("SchoolCategory_Visible")
        Return MyBase.LoadLookupsCompletedAsync()
    End Function

#Region "Data Loading"

    ''' <summary>
    ''' Loads the prospectus items first. On failure it shows an error but still runs the base
    ''' initialisation and returns the base's reply, so the items' error is not passed back to the
    ''' caller.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await LoadProspectusItemLookupAsync()
        If Not Reply.Success Then
            DisplayErrorMessage("LoadAsync Prospectus Items", Reply.ErrorContext, True, Nothing)
        End If
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
        ' Runs the base AfterUpdateUserCodeAsync, then saves every pending change in the child
        ' item collection.
        Await MyBase.AfterUpdateUserCodeAsync()
        Dim Reply As ServerReplyContext = Await ProspectusItemViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)
        If Not Reply.Success Then
            ' A failed item save returns at once and skips the collection refresh, leaving the
            ' items as they were for another attempt.
            Return Reply
        End If
        ProspectusItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Current)
        Return Reply
    End Function

    ''' <summary>
    ''' Checks the ranges on each item in the collection's filtered list and stops at the first bad
    ''' item. Only a From value strictly greater than its To value fails, so equal bounds pass.
    ''' Example: AgeFrom 12 with AgeTo 10 shows the message and returns the error, and the base
    ''' check never runs.
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        ' Only items in VmFilteredList are checked, so items the current filter excludes are not
        ' validated here.
        For Each ProspectusItem As ProspectusItemViewModel In ProspectusItemViewModelCollection.VmFilteredList
            If ProspectusItem.AgeFrom > ProspectusItem.AgeTo Then
                DisplayErrorMessage("Age Range", "The From Age must be less than the To Age", True)
                Reply.SetError("Age Range", "The From Age must be less than the To Age", "")
                Return Reply
            End If
            If ProspectusItem.FromSchoolYear > ProspectusItem.ToSchoolYear Then
                DisplayErrorMessage("School Year Range", "The From School Year must be less than the To School Year", True)
                Reply.SetError("School Year Range", "The From School Year must be less than the To School Year", "")
                Return Reply
            End If
        Next
        Return Await MyBase.OKToSaveAsync()
    End Function

    Public Async Function LoadProspectusItemLookupAsync() As Task(Of ServerReplyContext)
        ' A new collection is created with this view model as both root and parent. Its Assignable
        ' flag is copied from the record so it starts in step, and PropertyModified keeps it in
        ' step after that.
        ProspectusItemViewModelCollection = New ProspectusItemViewModelCollection(Me, Me, False) With {.VenueBasedProspectus = False, .Assignable = Assignable}
        Await ProspectusItemViewModelCollection.InitialiseDataloadAsync()
        ' Items are fetched by this record's Prospectus key, so that key must already be loaded.
        ' If the fetch fails, the collection keeps no items and the lookups and selection below
        ' are skipped.
        Dim Reply As ServerReplyContext = Await ProspectusItemViewModelCollection.GetLookupByProspectusAsync(Prospectus, True)
        If Reply.Success Then
            Await ProspectusItemViewModelCollection.LoadLookupsAsync()
            ProspectusItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Current)
            ' After refreshing the list, the first item becomes the current one, so item-level
            ' tools and the OverrideTranslation check have a current item.
            Await ProspectusItemViewModelCollection.SetCurrentListItemAsync(DataEnums.SetCurrentRecordEnum.First, True)
        End If
        Return Reply.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Stores the ID and then runs the parameterless overload, which reads it through Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync says no reload is needed, this returns a new reply at once and
        ' leaves the current model untouched.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If
        ' LoadLookupsAsync always returns True, so LookupsLoaded ends up True even when a lookup
        ' fetch failed.
        LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        Dim Reply As ServerModelReplyContext(Of ProspectusModel) = Await New ProspectusProxy(UseMaster, False).GetProspectusModelAsync(ID)
        If Reply.Success Then
            ' The server can report success with no model. That case is turned into a failed reply
            ' carrying a "not found" error with the ID, and ItemModel is left unchanged.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("Prospectus with ID {0} not found", ID), "", "")
                Return Reply.ToServerReplyContext()
            End If
            ItemModel = Reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Modified is cleared last, so any changes recorded while linked tables and
            ' AfterGetItemAsync ran do not leave a freshly loaded record marked as edited.
            Modified = False
        End If
        Return Reply.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Fetches the lightweight lookup row only when none is held. The Using block disposes the
    ''' proxy after the call. On success the lookup lists are also loaded, so the card's pickers are
    ''' filled.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        If LKViewModel Is Nothing Then
            Using Proxy As New ProspectusProxy(UseMaster, False)
                Dim Reply As ServerLKModelReplyContext(Of LKProspectusModel) = Await Proxy.ProspectusLookupItemAsync(ID)
                If Reply.Success Then
                    LKViewModel = New LKProspectusViewModel With {.LKProspectusModel = Reply.Model}
                    Await LoadLookupsAsync()
                End If
                Return Reply
            End Using
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Returns a new reply without loading anything, so the GetItemAsync step that awaits it has no
    ''' effect for this record.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#Region "Saving"

    ''' <summary>
    ''' Order of a save: before-update user code, the prospectus write when the model has changes,
    ''' then sync, LK list upkeep and AcceptAllChanges, and finally the child item save. When the
    ''' prospectus has no changes, the steps for the prospectus write are skipped and only the child
    ''' items are saved.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If Reply.Success Then
            Dim Proxy As New ProspectusProxy(UseMaster, False)
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                Reply = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages and UpdateProgress are each increased by one around the single
                ' server update, for whatever progress display reads them.
                UpdateStages += 1
                Reply = Await Proxy.UpdateProspectusModelAsync(ItemModel)
                UpdateProgress += 1
                If Reply.Success Then
                    Reply = Await AfterUpdateUserCodeAsync()
                    If Reply.Success Then
                        Modified = False
                        Dim LKCollection As LKProspectusViewModelCollection = Nothing
                        ' The shared LK list is updated only when the console's display container
                        ' holds a prospectus LK collection. Otherwise LKCollection stays Nothing
                        ' and UpdateLKDataAsync only pushes the sync copy.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKProspectusViewModelCollection Then
                            LKCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKProspectusViewModelCollection)
                        End If
                        Await UpdateLKDataAsync(Proxy, LKCollection)
                        If LKCollection IsNot Nothing Then
                            LKCollection.RefreshLookupList()
                        End If
                        RaisePropertyChanged("LKViewModel")
                        ' AcceptAllChanges comes last, after UpdateLKDataAsync has read the
                        ' model's WasAdded, WasModified and WasDeleted state for this save.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            ' The child item save runs only when every earlier step succeeded, including the case
            ' where the prospectus itself had nothing to write.
            If Reply.Success Then
                Reply = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Pushes a sync copy of the saved record, or a sync delete, and keeps the given LK list in
    ''' step. Added records are appended and selected, modified ones get their lookup model
    ''' replaced, and deleted ones are removed before the sync delete is sent.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ProspectusProxy As ProspectusProxy, LKProspectusViewModelCollection As LKProspectusViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            ' The sync copy carries exactly seven fields, read through this view model's
            ' properties rather than taken from ItemModel directly.
            Dim SyncModel As New ProspectusModel With {.Prospectus = Prospectus, .ProspectusDsc = ProspectusDsc, .Assignable = Assignable, .BusinessType = BusinessType, .SchoolType = SchoolType, .SchoolCategory = SchoolCategory, .Archive = Archive}
            Await ProspectusProxy.UpdateProspectusToSyncAsync(True, SyncModel)
            If LKProspectusViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched again after the sync, so the LK list shows what the
                ' server now returns rather than local values. A failed fetch or a missing model
                ' leaves the list unchanged.
                Dim LKReply As ServerLKModelReplyContext(Of LKProspectusModel) = Await ProspectusProxy.ProspectusLookupItemAsync(Prospectus)
                If LKReply.Success AndAlso LKReply.Model IsNot Nothing Then
                    Dim LKModel As LKProspectusModel = LKReply.Model
                    ' A new record gets a new LK view model, which is added and made current, so
                    ' the list selection moves to the record just saved.
                    If ItemModel.WasAdded Then
                        If LKProspectusViewModelCollection.VMLK IsNot Nothing Then
                            Dim NewLKViewModel As New LKProspectusViewModel With {.LKProspectusModel = LKModel}
                            LKProspectusViewModelCollection.VMLK.Add(NewLKViewModel)
                            Await LKProspectusViewModelCollection.SetCurrentLKViewModelAsync(NewLKViewModel)
                        End If
                    ElseIf LKProspectusViewModelCollection IsNot Nothing AndAlso LKProspectusViewModelCollection.VMLK IsNot Nothing Then
                        ' A modified record is matched by ID. Only the first match is updated, and
                        ' if none is found the list is left as it is.
                        Dim ExistingLKViewModel As LKProspectusViewModel = LKProspectusViewModelCollection.VMLK.Where(Function(x) x.ID = Prospectus).FirstOrDefault()
                        If ExistingLKViewModel IsNot Nothing Then
                            ExistingLKViewModel.LKProspectusModel = LKModel
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim DeletedLKViewModel As LKProspectusViewModel = Nothing
            If LKProspectusViewModelCollection IsNot Nothing Then
                ' The deleted record's LK entry is found by ID and removed. Afterwards an empty
                ' filtered list clears the current item, while a non-empty one has
                ' SetSelectedAsync called with -1.
                DeletedLKViewModel = LKProspectusViewModelCollection.VMLK.Where(Function(x) x.ID = Prospectus).FirstOrDefault()
                LKProspectusViewModelCollection.VMLK.Remove(DeletedLKViewModel)
                If LKProspectusViewModelCollection.VMFilteredLK.Count() = 0 Then
                    Await LKProspectusViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKProspectusViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The sync delete is sent whether or not an LK list was supplied, and only after the
            ' list has been updated.
            Await ProspectusProxy.DeleteProspectusToSyncAsync(True, Prospectus)
        End If
    End Function

    ''' <summary>
    ''' The sync-only overload: it sends the same seven-field copy or the delete, but touches no LK
    ''' list.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ProspectusProxy As ProspectusProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim SyncModel As New ProspectusModel With {.Prospectus = Prospectus, .ProspectusDsc = ProspectusDsc, .Assignable = Assignable, .BusinessType = BusinessType, .SchoolType = SchoolType, .SchoolCategory = SchoolCategory, .Archive = Archive}
            Await ProspectusProxy.UpdateProspectusToSyncAsync(True, SyncModel)
        ElseIf ItemModel.WasDeleted Then
            Await ProspectusProxy.DeleteProspectusToSyncAsync(True, Prospectus)
        End If
    End Function

#End Region

#Region "Process Commands"

    ''' <summary>
    ''' Adds a separator and five prospectus item buttons after the base tool bar items. Each
    ''' button's visibility delegate calls ShowToolBarTool with its own key, so visibility is
    ''' re-evaluated whenever the delegate runs.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ToolBarItems = MyBase.DefineMenuToolBar()
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SepProspectus",
                                               .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddProspectus",
                                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddProspectus", "Add Prospectus"),
                                             .ButtonPath = "ItemAdd",
                                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddProspectus")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveProspectus",
                                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("RemoveProspectus", "Remove Prospectus"),
                                             .ButtonPath = "ItemDelete",
                                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveProspectus")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RestoreProspectus",
                                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("RestoreProspectus", "Restore Prospectus"),
                                             .ButtonPath = "RestoreItem",
                                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("RestoreProspectus")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep3", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "OverrideTranslation",
                                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("OverrideTranslation", "Override Translation"),
                                             .ButtonPath = "ReplaceItem",
                                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("OverrideTranslation")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RefreshTranslation",
                                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("RefreshTranslations", "RefreshAsync Translations"),
                                             .ButtonPath = "Refresh",
                                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("RefreshTranslation")})
        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim ShowTool As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        ' A non-Nothing answer from the base overrides every rule below, so the base can force any
        ' of these tools on or off.
        If ShowTool IsNot Nothing Then
            Return ShowTool
        End If

        ' Without an item collection this returns Nothing, leaving the decision to the caller.
        ' With one, any key not listed here returns False.
        If ProspectusItemViewModelCollection IsNot Nothing Then
            Select Case ToolBarItemKey
                Case "AddProspectus"
                    Return ViewMode <> TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                Case "RemoveProspectus"
                    ' Remove is offered only for a current item that is not archived, and Restore
                    ' only for one that is, so at most one of the two appears at a time. Both
                    ' require a view mode other than read-only.
                    Return ViewMode <> TortenixCoreEnums.ViewModeEnum.ReadOnlyMode AndAlso
                    ProspectusItemViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                    ProspectusItemViewModelCollection.CurrentListViewModel.Archive = False
                Case "RestoreProspectus"
                    Return ViewMode <> TortenixCoreEnums.ViewModeEnum.ReadOnlyMode AndAlso
                    ProspectusItemViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                    ProspectusItemViewModelCollection.CurrentListViewModel.Archive = True
                Case "OverrideTranslation"
                    ' Override Translation needs edit mode, a current item and a current
                    ' additional language entry on that item. Refresh Translation needs only edit
                    ' mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso ProspectusItemViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso ProspectusItemViewModelCollection.CurrentListViewModel.CurrentProspectusItemAdditionalLanguageViewModel IsNot Nothing Then
                        Return True
                    Else
                        Return False
                    End If
                Case "RefreshTranslation"
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End If
        Return Nothing
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' The parameter is converted with CStr, so it must be convertible to a string.
        Select Case CStr(Param)
            ' These four keys go to the child item collection. "RestoreProspectus" is not listed,
            ' so it goes to the base handler along with every other command.
            Case "AddProspectus", "RemoveProspectus", "OverrideTranslation", "RefreshTranslation"
                Return Await ProspectusItemViewModelCollection.ProcessCommandAsync(Param)
        End Select
        Return Await MyBase.ProcessCommandAsync(Param)
    End Function
#End Region

End Class
