' Presents one vision observation category record for data binding. Each field property reads the
' loaded ItemModel, falls back to the category's lookup view model, and writes back through change
' tracking, while the matching _Label, _Visible and _ToolTip properties let user code and language
' strings override captions and visibility. GetItemAsync loads lookups, fetches the record through
' VisionObservationCategoryProxy, runs the user hooks and clears Modified. SaveDataAsync wraps the
' proxy update in before and after user-code hooks, then calls UpdateLKDataAsync to push the
' record to the sync store and keep the console's lookup list in step. The section lookup list is
' loaded once per instance by LoadLookupsAsync, guarded by LookupsLoaded, and the read-only
' VisionObservationSection_* properties expose fields of the selected section.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models

Partial Public Class VisionObservationCategoryViewModel
    Inherits RecordCardBaseViewModel(Of VisionObservationCategoryModel)

    ''' <summary>
    ''' Assigned by SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As VisionObservationCategoryViewModel

    Private m_VisionObservationSection_VisionObservationSectionLK As LKVisionObservationSectionViewModel


#Region " Properties "

    <VSEditor("tblVisionObservationCategory", "CategoryExplanation", MaxLength:=4000)>
    Public Property CategoryExplanation As String
        Get
            ' Getter precedence: a design-time placeholder, then the loaded ItemModel, then the
            ' lookup view model read by column name, else Nothing. A record opened only as a
            ' lookup therefore still shows its text. The other field getters below follow the same
            ' order.
            If IsDesignMode Then
                Return "(CategoryExplanation Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CategoryExplanation
            ElseIf LKVisionObservationCategoryViewModel IsNot Nothing Then
                Return LKVisionObservationCategoryViewModel.GetValue(Of String)("CategoryExplanation")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, as is any write made before ItemModel is loaded. An
            ' empty string still goes through, so the field can be blanked but not set to Nothing
            ' from here.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim currentValue = ItemModel.CategoryExplanation
                ' PropertyChanged is raised only when ChangePropertyValue reports that the value
                ' actually changed.
                If ChangePropertyValue(ItemModel.CategoryExplanation, value, NameOf(CategoryExplanation)) Then
                    RaisePropertyChanged(NameOf(CategoryExplanation))
                End If
                ' PropertyModified receives the old value on every accepted write, including one
                ' that leaves the value the same, so it is not limited to real changes.
                PropertyModified(NameOf(CategoryExplanation), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CategoryExplanation_Label() As String
        Get
            Dim ls As String = ""
            ' A label supplied by UserGetLabelDsc wins. Only when that returns False is the
            ' language table consulted, keyed by the property name, with the English text as the
            ' fallback. Every _Label property in this class uses this pattern.
            If Not Me.UserGetLabelDsc(NameOf(CategoryExplanation), ls) Then ls = XperiosLanguage.GetLanguageString(NameOf(CategoryExplanation), "Category Explanation")
            Return ls
        End Get
    End Property

    Public ReadOnly Property CategoryExplanation_Visible As Boolean
        Get
            ' User code decides first: Hide and Show are final, and any result other than these
            ' three values also hides the field. Only Notspecified falls through to the view-mode
            ' rule below.
            Select Case UserCodeCheckVisibility(NameOf(CategoryExplanation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In StandardView an empty field is hidden. VB's = treats Nothing as equal
                        ' to "", so a Nothing value hides it too; for example, StandardView with
                        ' CategoryExplanation Nothing gives False. Every other view mode shows the
                        ' field.
                        Case ViewModeEnum.StandardView : If CategoryExplanation = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CategoryExplanation_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(CategoryExplanation))
            ' A user-defined tooltip wins. If it is empty or Nothing, the language table is
            ' searched under "CategoryExplanation_ToolTip", with "Enter Category Explanation" as
            ' the default.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(CategoryExplanation) & "_ToolTip", "Enter Category Explanation")
            Return ToolTip
        End Get
    End Property


    <VSEditor("tblVisionObservationCategory", "NoOfQuestions")>
    Public Property NoOfQuestions As Byte
        Get
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.NoOfQuestions
            ElseIf LKVisionObservationCategoryViewModel IsNot Nothing Then
                Return LKVisionObservationCategoryViewModel.GetValue(Of Byte)("NoOfQuestions")
            Else
                ' Returning Nothing from a Byte property yields 0. With neither a model nor a
                ' lookup loaded, the count therefore reads as 0, the same as a real zero.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            ' Unlike the string setters there is no Nothing check, because a Byte always holds a
            ' value in 0 to 255. Only a missing ItemModel blocks the write.
            If ItemModel IsNot Nothing Then
                Dim currentValue = ItemModel.NoOfQuestions
                If ChangePropertyValue(ItemModel.NoOfQuestions, value, NameOf(NoOfQuestions)) Then
                    RaisePropertyChanged(NameOf(NoOfQuestions))
                End If
                PropertyModified(NameOf(NoOfQuestions), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NoOfQuestions_Label() As String
        Get
            Dim ls As String = ""
            If Not Me.UserGetLabelDsc(NameOf(NoOfQuestions), ls) Then ls = XperiosLanguage.GetLanguageString(NameOf(NoOfQuestions), "No Of Questions")
            Return ls
        End Get
    End Property

    Public ReadOnly Property NoOfQuestions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(NoOfQuestions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode switch has only Case Else, so when user code is silent the
                    ' field is shown in every view mode, even when it is 0.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoOfQuestions_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(NoOfQuestions))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(NoOfQuestions) & "_ToolTip", "Enter No Of Questions")
            Return ToolTip
        End Get
    End Property


    <VSEditor("tblVisionObservationCategory", "VisionObservationCategory")>
    Public Property VisionObservationCategory As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationCategory
            ElseIf LKVisionObservationCategoryViewModel IsNot Nothing Then
                ' The lookup exposes the record key under "ID" rather than under the column name
                ' used for the other fields.
                Return LKVisionObservationCategoryViewModel.GetValue(Of Guid)("ID")
            Else
                ' Nothing here becomes Guid.Empty, since Guid is a value type.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim currentValue = ItemModel.VisionObservationCategory
                If ChangePropertyValue(ItemModel.VisionObservationCategory, value, NameOf(VisionObservationCategory)) Then
                    RaisePropertyChanged(NameOf(VisionObservationCategory))
                End If
                PropertyModified(NameOf(VisionObservationCategory), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionObservationCategory_Label() As String
        Get
            Dim ls As String = ""
            If Not Me.UserGetLabelDsc(NameOf(VisionObservationCategory), ls) Then ls = XperiosLanguage.GetLanguageString(NameOf(VisionObservationCategory), "Vision Observation Category")
            Return ls
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategory_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(VisionObservationCategory))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(VisionObservationCategory) & "_ToolTip", "Enter Vision Observation Category")
            Return ToolTip
        End Get
    End Property


    <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryDsc", MaxLength:=100)>
    Public Property VisionObservationCategoryDsc As String
        Get
            If IsDesignMode Then
                Return "(VisionObservationCategoryDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationCategoryDsc
            ElseIf LKVisionObservationCategoryViewModel IsNot Nothing Then
                Return LKVisionObservationCategoryViewModel.GetValue(Of String)("VisionObservationCategoryDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim currentValue = ItemModel.VisionObservationCategoryDsc
                If ChangePropertyValue(ItemModel.VisionObservationCategoryDsc, value, NameOf(VisionObservationCategoryDsc)) Then
                    RaisePropertyChanged(NameOf(VisionObservationCategoryDsc))
                End If
                PropertyModified(NameOf(VisionObservationCategoryDsc), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionObservationCategoryDsc_Label() As String
        Get
            Dim ls As String = ""
            If Not Me.UserGetLabelDsc(NameOf(VisionObservationCategoryDsc), ls) Then ls = XperiosLanguage.GetLanguageString(NameOf(VisionObservationCategoryDsc), "Vision Observation Category")
            Return ls
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationCategoryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Same rule as CategoryExplanation: in StandardView a blank or Nothing
                        ' description hides the field.
                        Case ViewModeEnum.StandardView : If VisionObservationCategoryDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategoryDsc_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(VisionObservationCategoryDsc))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(VisionObservationCategoryDsc) & "_ToolTip", "Enter Vision Observation Category")
            Return ToolTip
        End Get
    End Property


    <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryNo")>
    Public Property VisionObservationCategoryNo As Byte
        Get
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationCategoryNo
            ElseIf LKVisionObservationCategoryViewModel IsNot Nothing Then
                Return LKVisionObservationCategoryViewModel.GetValue(Of Byte)("VisionObservationCategoryNo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim currentValue = ItemModel.VisionObservationCategoryNo
                If ChangePropertyValue(ItemModel.VisionObservationCategoryNo, value, NameOf(VisionObservationCategoryNo)) Then
                    RaisePropertyChanged(NameOf(VisionObservationCategoryNo))
                End If
                PropertyModified(NameOf(VisionObservationCategoryNo), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionObservationCategoryNo_Label() As String
        Get
            Dim ls As String = ""
            If Not Me.UserGetLabelDsc(NameOf(VisionObservationCategoryNo), ls) Then ls = XperiosLanguage.GetLanguageString(NameOf(VisionObservationCategoryNo), "Vision Observation Category No")
            Return ls
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategoryNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationCategoryNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategoryNo_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(VisionObservationCategoryNo))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(VisionObservationCategoryNo) & "_ToolTip", "Enter Vision Observation Category No")
            Return ToolTip
        End Get
    End Property


    <VSEditor("tblVisionObservationCategory", "VisionObservationSection")>
    Public Property VisionObservationSection As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationSection
            ElseIf LKVisionObservationCategoryViewModel IsNot Nothing Then
                ' The section key comes from the lookup by its column name. Changing it through
                ' the setter below also refreshes bindings on the section lookup.
                Return LKVisionObservationCategoryViewModel.GetValue(Of Guid)("VisionObservationSection")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim currentValue = ItemModel.VisionObservationSection
                If ChangePropertyValue(ItemModel.VisionObservationSection, value, NameOf(VisionObservationSection)) Then
                    RaisePropertyChanged(NameOf(VisionObservationSection))
                    ' Besides its own notification, this raises
                    ' "VisionObservationSection_VisionObservationSectionLK". Bindings on that name
                    ' then re-read the selected section, which the read-only
                    ' VisionObservationSection_* properties draw from.
                    RaisePropertyChanged(NameOf(VisionObservationSection) & "_" & NameOf(VisionObservationSectionLK))
                End If
                PropertyModified(NameOf(VisionObservationSection), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionObservationSection_Label() As String
        Get
            Dim ls As String = ""
            If Not Me.UserGetLabelDsc(NameOf(VisionObservationSection), ls) Then ls = XperiosLanguage.GetLanguageString(NameOf(VisionObservationSection), "Vision Observation Section")
            Return ls
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationSection))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(VisionObservationSection))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(VisionObservationSection) & "_ToolTip", "Enter Vision Observation Section")
            Return ToolTip
        End Get
    End Property


    Public ReadOnly Property AbbrvDsc As String
        Get
            ' Order of precedence: the design-time "AB", then GetAbbrv, then the lookup's own
            ' AbbrvDsc. Only when there is no lookup is CoreFunctions.GetAbbreviation applied to
            ' DisplayName.
            If IsDesignMode Then Return "AB"

            Dim ls As String = GetAbbrv()
            If ls = "" Then
                If LKViewModel Is Nothing Then
                    ls = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    ls = LKViewModel.AbbrvDsc
                End If
            End If
            Return ls
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName takes precedence. Without a lookup, the description is used, with
            ' Nothing mapped to "". For example, a new record with no description yet shows
            ' "Adding New Record", while an existing record with an empty description shows "".
            ' With a lookup, its DisplayName is used instead.
            Dim sValue = GetDisplayName()
            If sValue = "" Then
                If LKViewModel Is Nothing Then
                    sValue = If(VisionObservationCategoryDsc Is Nothing, "", VisionObservationCategoryDsc)
                    If sValue = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then sValue = "Adding New Record"
                Else
                    sValue = LKViewModel.DisplayName
                End If
            End If
            Return sValue
        End Get
    End Property

    Public ReadOnly Property LKVisionObservationCategoryViewModel As LKVisionObservationCategoryViewModel
        Get
            ' Returns the same object as LKViewModel. The field getters use it as their fallback
            ' when no ItemModel is loaded.
            Return LKViewModel
        End Get
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Sets nothing up: the root and parent links, ComplexViewModel and InitialiseViewModel from
    ''' the other constructor are all skipped.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        MyBase.New()

        ' The root link, parent link and ComplexViewModel are all assigned before
        ' InitialiseViewModel is called, so they are in place when it runs.
        Me.SetRootViewModel(RootViewModel)

        ' Set Relationship with parent viewmodel.
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        Me.InitialiseViewModel()
    End Sub

#End Region

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' Overridden with an empty body, so clearing dependency lists does nothing for this view
    ''' model.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Writes through the VisionObservationCategory setter, so it only takes effect once ItemModel
    ''' is loaded. It raises change notification and PropertyModified just like an edit would.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        '
        '   Set Record ID here
        '
        Me.VisionObservationCategory = ID
    End Sub

#Region " Lookups "

    ''' <summary>
    ''' Holds every section returned by LoadLookupsAsync, and is Nothing until that method has run.
    ''' </summary>
    Public Property VisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
    Public ReadOnly Property AvailableVisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
        Get
            ' Returns Nothing until LoadLookupsAsync has run. After that, even after a failed
            ' load, it returns FilterLookup's result for the VisionObservationSection field, which
            ' may be an empty list.
            If VisionObservationSectionLK Is Nothing Then Return Nothing
            Return FilterLookup(NameOf(VisionObservationSection), VisionObservationSectionLK)
        End Get
    End Property

#Region " Properties "

    <VSEditor("tblVisionObservationSection", "VisionObservationSectionDsc", MaxLength:=100)>
    Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc As String
        Get
            If IsDesignMode Then
                Return "(VisionObservationSectionDsc Value)"
            Else
                ' In design mode this returns a placeholder. Otherwise ?. returns Nothing when
                ' VisionObservationSection_VisionObservationSectionLK is Nothing, so with no
                ' section selected the text is Nothing rather than an exception.
                Return VisionObservationSection_VisionObservationSectionLK?.VisionObservationSectionDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc_Label() As String
        Get
            Dim ls As String = ""
            ' The user override is looked up under the prefixed property name. The language key,
            ' however, is the bare section column name, without the VisionObservationSection_
            ' prefix. The other section-derived labels below follow the same split.
            If Not Me.UserGetLabelDsc(NameOf(VisionObservationSection_VisionObservationSectionDsc), ls) Then ls = XperiosLanguage.GetLanguageString("VisionObservationSectionDsc", "Vision Observation Section")
            Return ls
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationSection_VisionObservationSectionDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Same StandardView rule as the record's own text fields: no selected
                        ' section, or an empty section description, hides the field.
                        Case ViewModeEnum.StandardView : If VisionObservationSection_VisionObservationSectionDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblVisionObservationSection", "VisionObservationSectionNo")>
    Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo As Byte
        Get
            If IsDesignMode Then
                Return 1
            Else
                ' Reads the number from the selected section through the same null-conditional
                ' access as the description.
                Return VisionObservationSection_VisionObservationSectionLK?.VisionObservationSectionNo
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo_Label() As String
        Get
            Dim ls As String = ""
            If Not Me.UserGetLabelDsc(NameOf(VisionObservationSection_VisionObservationSectionNo), ls) Then ls = XperiosLanguage.GetLanguageString("VisionObservationSectionNo", "Vision Observation Section No")
            Return ls
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationSection_VisionObservationSectionNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblVisionObservationSection", "VisionObservation")>
    Public ReadOnly Property VisionObservationSection_VisionObservation As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return VisionObservationSection_VisionObservationSectionLK?.VisionObservation
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservation_Label() As String
        Get
            Dim ls As String = ""
            If Not Me.UserGetLabelDsc(NameOf(VisionObservationSection_VisionObservation), ls) Then ls = XperiosLanguage.GetLanguageString("VisionObservation", "Vision Observation")
            Return ls
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_VisionObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationSection_VisionObservation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblVisionObservationSection", "SectionExplanation", MaxLength:=4000)>
    Public ReadOnly Property VisionObservationSection_SectionExplanation As String
        Get
            If IsDesignMode Then
                Return "(SectionExplanation Value)"
            Else
                Return VisionObservationSection_VisionObservationSectionLK?.SectionExplanation
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_SectionExplanation_Label() As String
        Get
            Dim ls As String = ""
            If Not Me.UserGetLabelDsc(NameOf(VisionObservationSection_SectionExplanation), ls) Then ls = XperiosLanguage.GetLanguageString("SectionExplanation", "Section Explanation")
            Return ls
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_SectionExplanation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationSection_SectionExplanation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Blank section text is hidden in StandardView, exactly as for the
                        ' description above.
                        Case ViewModeEnum.StandardView : If VisionObservationSection_SectionExplanation = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    <VSEditor("tblVisionObservationSection", "ColourHex", MaxLength:=7)>
    Public ReadOnly Property VisionObservationSection_ColourHex As String
        Get
            If IsDesignMode Then
                Return "(ColourHex Value)"
            Else
                ' The colour value is passed through as stored on the section lookup, with no
                ' formatting or checking here.
                Return VisionObservationSection_VisionObservationSectionLK?.ColourHex
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_ColourHex_Label() As String
        Get
            Dim ls As String = ""
            If Not Me.UserGetLabelDsc(NameOf(VisionObservationSection_ColourHex), ls) Then ls = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            Return ls
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationSection_ColourHex))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.StandardView : If VisionObservationSection_ColourHex = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property VisionObservationSection_Archive_Label() As String
        Get
            Dim ls As String = ""
            ' There is no VisionObservationSection_Archive property to take NameOf from, so the
            ' user override key is written as a literal. The caption text comes from the language
            ' key "Archive", the name of the record's own Archive property.
            If Not Me.UserGetLabelDsc("VisionObservationSection_Archive", ls) Then ls = XperiosLanguage.GetLanguageString(NameOf(Archive), "Archive")
            Return ls
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_Archive_Visible As Boolean
        Get
            ' Uses the same literal key as the label, so user code controls both through one name.
            Select Case UserCodeCheckVisibility("VisionObservationSection_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


#End Region

#End Region

#Region " Methods / Functions "

#Region " Get Methods/Functions "

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        '
        '   Set ID
        '
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        '
        '   Get Record Data here
        '
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the current ItemModel is kept and a new ServerReplyContext
        ' is returned. None of the lookup, hook or fetch steps below run.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        '
        '   Load Lookups
        '
        LookupsLoaded = Await Me.LoadLookupsAsync()

        '
        '   Get Item Process User Code
        '
        BeforeGetItem()

        '
        '   Get Item
        '
        Dim mc As ServerModelReplyContext(Of VisionObservationCategoryModel)
        ' A fresh proxy is created for this single fetch and disposed by Using as soon as the
        ' reply arrives.
        Using proxy As New DataProxy.VisionObservationCategoryProxy(UseMaster, False)
            mc = Await proxy.GetVisionObservationCategoryModelAsync(ID)
        End Using

        ' On failure, the proxy's reply is returned as is, with ItemModel and Modified untouched.
        ' On success, the model is set, linked tables and AfterGetItemAsync run, and Modified is
        ' cleared last. Clearing it last means the loaded record starts unmodified even if those
        ' steps changed properties.
        If mc.Success() Then

            ' A successful call with no model means no record has this ID. The reply is turned
            ' into a failure carrying a not-found ErrorContext, so callers need only test Success.
            If mc.Model Is Nothing Then

                mc.ResultInformation = ""
                mc.Success = False
                mc.ErrorContext = New ErrorContext($"VisionObservationCategory with ID {ID} not found", "", "")
                Return mc.ToServerReplyContext
            End If

            '
            '   Set the Item
            '
            Me.ItemModel = mc.Model

            '
            '   Load Record's Associated Linked Tables
            '
            Await LoadLinkedTablesAsync()

            '
            '   Process User Code
            '
            Await AfterGetItemAsync()

            '
            '   Clear Modified Flag
            '
            MyBase.Modified = False

        End If

        Return mc.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        Dim sRC As ServerLKModelReplyContext(Of LKVisionObservationCategoryModel)

        '
        '   Get Lookup Proxy
        '
        If LKViewModel Is Nothing Then
            ' The fetch happens only when no lookup view model exists yet, so repeated calls reuse
            ' the first one.
            Using proxy As New DataProxy.VisionObservationCategoryProxy(UseMaster, False)
                '
                '   Get Lookup Model
                '
                sRC = Await proxy.VisionObservationCategoryLookupItemAsync(ID)

                ' On success the lookup view model is created and the section lookups are loaded.
                ' A failed reply is still returned, and LKViewModel stays Nothing, so a later call
                ' fetches again.
                If sRC.Success Then
                    LKViewModel = New LKVisionObservationCategoryViewModel With {.LKVisionObservationCategoryModel = sRC.Model}
                    Await Me.LoadLookupsAsync()
                End If
            End Using
        Else
            ' A lookup already exists, so an empty reply is returned without contacting the
            ' server.
            Return New ServerReplyContext
        End If

        Return sRC

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' This record has no linked tables. The method returns an already-completed empty reply so
        ' that GetItemAsync can await it like any other step.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

#End Region

#Region " Save Methods/Functions "

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        '
        '   Save Process User Code
        '
        Dim SRC As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        ' Nothing is saved unless the process-level before-hook succeeds. When the record has no
        ' pending changes, that hook's reply becomes the result, and
        ' AfterUpdateProcessUserCodeAsync still runs.
        If SRC.Success Then

            ' The proxy stays open for the whole update, so UpdateLKDataAsync can reuse it for the
            ' sync store and the lookup refresh.
            Using proxy As New DataProxy.VisionObservationCategoryProxy(UseMaster, False)

            '
            '   Persist record changes to db
            '
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                '
                '   Call User Code to carry out any processing that needs to be done before to update.
                '
                SRC = Await BeforeUpdateUserCodeAsync()
                ' Returning here leaves the Using block, which disposes the proxy, and skips
                ' AfterUpdateProcessUserCodeAsync.
                If Not SRC.Success Then Return SRC

                ' UpdateStages is raised before the server call and UpdateProgress after it,
                ' whatever the result. A progress display therefore counts the attempt even when
                ' the update fails.
                UpdateStages += 1

                SRC = Await proxy.UpdateVisionObservationCategoryModelAsync(ItemModel)

                UpdateProgress += 1

                If SRC.Success Then

                    '
                    '   Call User Code to carry out any processing that needs to be done AFTER to update.
                    '
                    SRC = Await AfterUpdateUserCodeAsync()
                    ' The record is marked unmodified and the lookup data refreshed only when both
                    ' the server update and the after-hook succeed. Otherwise Modified and the
                    ' model's change flags stay as they were.
                    If SRC.Success Then

                        ' Set Modifed to False
                        MyBase.Modified = False

                        '   Update LK Values
                        '
                        Dim LKVisionObservationCategoryViewModelCollection As LKVisionObservationCategoryViewModelCollection = Nothing
                        ' The console's current lookup collection is used only when it holds
                        ' categories. For any other type the variable stays Nothing, and
                        ' UpdateLKDataAsync updates only the sync store.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKVisionObservationCategoryViewModelCollection Then

                            LKVisionObservationCategoryViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection

                        End If
                        ' UpdateLKDataAsync branches on ItemModel's WasAdded, WasAddedOrModified
                        ' and WasDeleted state, so it runs before AcceptAllChanges below.
                        Await UpdateLKDataAsync(proxy, LKVisionObservationCategoryViewModelCollection)
                        ' The list is refreshed only after UpdateLKDataAsync has added, replaced
                        ' or removed the entry. RaisePropertyChanged then tells bindings on
                        ' LKViewModel to re-read it.
                        If LKVisionObservationCategoryViewModelCollection IsNot Nothing Then LKVisionObservationCategoryViewModelCollection.RefreshLookupList()
                        RaisePropertyChanged(NameOf(LKViewModel))

                        ' Remove added, modified or deleted flag
                        ItemModel.AcceptAllChanges()

                    End If
                End If

            End If

            End Using

            ' The process-level after-hook runs only if every earlier step succeeded, including
            ' the case where there was nothing to persist.
            If SRC.Success Then SRC = Await AfterUpdateProcessUserCodeAsync()
        End If

        Return SRC

    End Function

    Public Async Function UpdateLKDataAsync(ByVal VisionObservationCategoryProxy As DataProxy.VisionObservationCategoryProxy, ByVal LKVisionObservationCategoryViewModelCollection As LKVisionObservationCategoryViewModelCollection) As Task

        ' For an added or modified record, a fresh model is built from the property getters, which
        ' read ItemModel, and handed to the sync store. This happens before the collection check,
        ' so the store is updated even when no lookup list is shown.
        If ItemModel.WasAddedOrModified Then

            '
            '   Update LK Values
            '
            Dim VisionObservationCategoryModel As New VisionObservationCategoryModel With
            {
                .VisionObservationCategory = VisionObservationCategory,
                .VisionObservationCategoryDsc = VisionObservationCategoryDsc,
                .VisionObservationCategoryNo = VisionObservationCategoryNo,
                .CategoryExplanation = CategoryExplanation,
                .NoOfQuestions = NoOfQuestions,
                .VisionObservationSection = VisionObservationSection
            }

            ' Archive is not in the initializer list, so it is copied separately from the view
            ' model's own Archive.
            VisionObservationCategoryModel.Archive = Me.Archive

            Await VisionObservationCategoryProxy.UpdateVisionObservationCategoryToSyncAsync(True, VisionObservationCategoryModel)

            ' Without a lookup collection there is no list to keep in step, so only the sync store
            ' was updated.
            If LKVisionObservationCategoryViewModelCollection Is Nothing Then Exit Function

            ' Set the current LK
            '
            Dim SRLK As ServerLKModelReplyContext(Of LKVisionObservationCategoryModel) = Await VisionObservationCategoryProxy.VisionObservationCategoryLookupItemAsync(VisionObservationCategory)

            ' If the lookup fetch fails or finds no row, the list is left exactly as it was.
            If SRLK.Success AndAlso SRLK.Model IsNot Nothing Then

                Dim LKVisionObservationCategoryModel As LKVisionObservationCategoryModel = SRLK.Model
                ' A new record is appended to VMLK and made current, so the list selects what was
                ' just saved. A modified record instead has the model of its existing entry
                ' replaced, matched by ID.
                If ItemModel.WasAdded Then
                    ' When VMLK is Nothing, the function ends before any entry is added or made
                    ' current.
                    If LKVisionObservationCategoryViewModelCollection.VMLK Is Nothing Then Exit Function
                    '
                    '   Add new Item to Linked List if present
                    '
                    Dim NewLKVisionObservationCategoryViewModel As New LKVisionObservationCategoryViewModel With {.LKVisionObservationCategoryModel = LKVisionObservationCategoryModel}
                    LKVisionObservationCategoryViewModelCollection.VMLK.Add(NewLKVisionObservationCategoryViewModel)

                    ' Set current value to this record
                    Await LKVisionObservationCategoryViewModelCollection.SetCurrentLKViewModelAsync(NewLKVisionObservationCategoryViewModel)

                Else
                    '
                    '   Update existing item in Linked List if present
                    '
                    If LKVisionObservationCategoryViewModelCollection Is Nothing Then Exit Function

                    If LKVisionObservationCategoryViewModelCollection.VMLK Is Nothing Then Exit Function

                    ' Only the first entry whose ID equals this record's key is updated. If no
                    ' entry matches, the list is left unchanged.
                    Dim ExistingLKVisionObservationCategoryViewModel As LKVisionObservationCategoryViewModel = LKVisionObservationCategoryViewModelCollection.VMLK.Where(Function(x)
                                                                                                                                                                        Return x.ID = VisionObservationCategory
                                                                                                                                                                    End Function).
                         FirstOrDefault

                    If ExistingLKVisionObservationCategoryViewModel Is Nothing Then Exit Function

                    '
                    '   Update LK record
                    '
                    ExistingLKVisionObservationCategoryViewModel.LKVisionObservationCategoryModel = LKVisionObservationCategoryModel

                End If

            End If

        ElseIf ItemModel.WasDeleted Then

            '
            '   Remove from Linked List if present
            '
            Dim LKVisionObservationCategoryViewModel As LKVisionObservationCategoryViewModel = Nothing
            '
            '   Update LK record
            '
            If LKVisionObservationCategoryViewModelCollection IsNot Nothing AndAlso LKVisionObservationCategoryViewModelCollection.VMLK IsNot Nothing Then

                ' Only the first entry with this ID is removed, and only if it carries a model.
                ' The sync-store delete below runs after this list handling, and it also runs when
                ' no collection was given.
                LKVisionObservationCategoryViewModel = LKVisionObservationCategoryViewModelCollection.VMLK.Where(Function(x)
                                                                                                                     Return x.ID = VisionObservationCategory
                                                                                                                 End Function).
                    FirstOrDefault

                If LKVisionObservationCategoryViewModel IsNot Nothing AndAlso LKVisionObservationCategoryViewModel.LKVisionObservationCategoryModel IsNot Nothing Then

                    '   Remove current collection
                    LKVisionObservationCategoryViewModelCollection.VMLK.Remove(LKVisionObservationCategoryViewModel)

                End If

                ' The check counts VMFilteredLK rather than VMLK. If no entry remains visible, the
                ' current value is cleared; otherwise SetSelectedAsync(-1) resets the selection
                ' rather than choosing another entry.
                If LKVisionObservationCategoryViewModelCollection.VMFilteredLK.Count = 0 Then
                    '
                    '   Clear current value
                    '
                    Await LKVisionObservationCategoryViewModelCollection.SetCurrentLKViewModelAsync(Nothing)

                Else
                    '
                    '   Reset the selected record
                    '
                    Await LKVisionObservationCategoryViewModelCollection.SetSelectedAsync(-1)

                End If

            End If

            '
            '   Update LK Values
            '
            Await VisionObservationCategoryProxy.DeleteVisionObservationCategoryToSyncAsync(True, VisionObservationCategory)

        End If

    End Function

    ''' <summary>
    ''' Performs the same sync-store update or delete as the overload above, but leaves every lookup
    ''' list and current selection untouched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal VisionObservationCategoryProxy As DataProxy.VisionObservationCategoryProxy) As Task

        If ItemModel.WasAddedOrModified Then

            '
            '   Update LK Values
            '
            Dim VisionObservationCategoryModel As New VisionObservationCategoryModel With
            {
                .VisionObservationCategory = VisionObservationCategory,
                .VisionObservationCategoryDsc = VisionObservationCategoryDsc,
                .VisionObservationCategoryNo = VisionObservationCategoryNo,
                .CategoryExplanation = CategoryExplanation,
                .NoOfQuestions = NoOfQuestions,
                .VisionObservationSection = VisionObservationSection
            }

            VisionObservationCategoryModel.Archive = Me.Archive

            Await VisionObservationCategoryProxy.UpdateVisionObservationCategoryToSyncAsync(True, VisionObservationCategoryModel)

        ElseIf ItemModel.WasDeleted Then

            '
            '   Update LK Values
            '
            Await VisionObservationCategoryProxy.DeleteVisionObservationCategoryToSyncAsync(True, VisionObservationCategory)

        End If

    End Function

#End Region

#Region " Lookup Methods/Functions "

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' LookupsLoaded is set before the first await, so a call that arrives while the fetch is
        ' in flight skips it instead of starting a second one. The flag is never reset here, so
        ' the section list loads once per instance.
        If Not LookupsLoaded Then

            LookupsLoaded = True

            ' The proxy is created inline, and the call is awaited with ConfigureAwait(False). The
            ' rest of the method, including the RaisePropertyChanged calls, therefore need not
            ' resume on the captured synchronization context.
            Dim SRC As ServerLKModelListReplyContext(Of LKVisionObservationSectionModel) = Await (New DataProxy.VisionObservationSectionProxy(UseMaster, False)).VisionObservationSectionLookupAsync("").ConfigureAwait(False)
            Dim LKVisionObservationSectionViewModelList As New List(Of LKVisionObservationSectionViewModel)
            ' Each returned model is wrapped in a new lookup view model. On failure an empty list
            ' is stored instead, so AvailableVisionObservationSectionLK stops returning Nothing
            ' either way.
            If SRC.Success Then

                For Each LKVisionObservationSectionModel As LKVisionObservationSectionModel In SRC.ModelList

                    LKVisionObservationSectionViewModelList.Add(New LKVisionObservationSectionViewModel With {.LKVisionObservationSectionModel = LKVisionObservationSectionModel})

                Next

                VisionObservationSectionLK = LKVisionObservationSectionViewModelList

            Else

                VisionObservationSectionLK = New List(Of LKVisionObservationSectionViewModel)

            End If

            ' Bindings on the filtered section list and on "VisionObservationSection_DisplayName"
            ' are told to re-read now that the lookup data exists.
            RaisePropertyChanged(NameOf(AvailableVisionObservationSectionLK))
            RaisePropertyChanged("VisionObservationSection_DisplayName")

        End If

        ' LoadLookupsCompletedAsync runs on every call, even when the fetch was skipped. The
        ' method always returns True, so GetItemAsync's assignment to LookupsLoaded always stores
        ' True.
        Await LoadLookupsCompletedAsync()

        Return True

    End Function

#End Region

#End Region

End Class
