' Holds the editable state of one subject record for a record-card screen. Getters read from the
' loaded SubjectModel, or from the lookup record when no full model is loaded; setters write into
' the model and report through ChangePropertyValue and PropertyModified. Each field has label,
' tooltip and visibility companions that ask user code first and then fall back to language
' strings or view-mode rules. Translated names live in a child SubjectLanguageViewModelCollection,
' which SyncTranslationsAsync fills through a translator service, steered by the HasSyncRun and
' HasSubjectChanged flags. Loading runs GetItemAsync then LoadLinkedTablesAsync; saving runs
' SaveDataAsync then UpdateLKDataAsync; delete is refused while linked records remain active.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client

Partial Public Class SubjectViewModel
    Inherits RecordCardBaseViewModel(Of SubjectModel)

    ''' <summary>
    ''' Created in DefineDependantViewModels. CurrentSubjectLanguageViewModel, ShowToolBarTool,
    ''' SyncTranslationsAsync, SaveDataAsync and the clearing overrides use it without a null check,
    ''' so DefineDependantViewModels must have run before any of them.
    ''' </summary>
    Private _SubjectLanguageViewModelCollection As SubjectLanguageViewModelCollection
    Private _ParentExtractViewModel As SubjectViewModel
    ''' <summary>
    ''' These lookup lists stay Nothing until LoadLookupsAsync fills them. While they are Nothing,
    ''' AvailableLanguageLK and AvailableResourceGroupLK return Nothing instead of a filtered list.
    ''' </summary>
    Private _LanguageLK As List(Of LKLanguageViewModel)
    Private _ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel = Nothing ' Value of Previous ResourceGroupLK Record loaded from lookup

    ''' <summary>
    ''' A Boolean initialised with Nothing starts as False, its default value. InitialiseViewModel
    ''' and ViewModeChanged later set OverrideTranslation and HasSyncRun explicitly, while
    ''' HasSubjectChanged changes only in PropertyModified and SyncTranslationsAsync.
    ''' </summary>
    Private m_OverrideTranslation As Boolean = Nothing
    Private m_HasSyncRun As Boolean = Nothing
    Private m_HasSubjectChanged As Boolean = Nothing

    ''' <summary>
    ''' With a full model loaded, the getter returns the model's value when it is set. If the
    ''' model's value is Nothing, the getter falls through and returns Nothing, which
    ''' ResourceGroup_IsChecked and the lookup-mode visibility rule read as no group chosen. Without
    ''' a model, the value comes from the lookup record's "ResourceGroup" column.
    ''' </summary>
    <VSEditor("tblSubject", "ResourceGroup")>
    Public Property ResourceGroup As Guid?
        Get

            If IsDesignMode = True Then
                ResourceGroup = System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf ItemModel IsNot Nothing Then

                If ItemModel.ResourceGroup Is Nothing = False Then
                    Return ItemModel.ResourceGroup
                End If

            Else
                Return LKSubjectViewModel.GetValue(Of Guid?)("ResourceGroup")
            End If

        End Get
        Set(value As Guid?)

            ' Writes happen only when a full model is loaded; setting the value on a lookup-only
            ' instance is silently dropped. After a real change, the visibility and the selected
            ' lookup record are re-announced because both depend on this value. PropertyModified
            ' runs even when ChangePropertyValue reports no change, passing the value held before
            ' the call.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.ResourceGroup

                If Me.ChangePropertyValue(ItemModel.ResourceGroup, value, NameOf(ResourceGroup)) = True Then
                    Me.RaisePropertyChanged(NameOf(ResourceGroup))
                    RaisePropertyChanged(NameOf(ResourceGroup_Visible))
                    RaisePropertyChanged(NameOf(ResourceGroup_ResourceGroupLK))
                End If

                Me.PropertyModified(NameOf(ResourceGroup), OldValue)
            End If

        End Set
    End Property

    ''' <summary>
    ''' User code gets the first chance at the label. When UserGetLabelDsc returns True, the text it
    ''' placed in ReturnString is used as is. Otherwise the language table is asked for the key
    ''' "ResourceGroup", with "Resource Group" as the fallback text. Every other _Label property
    ''' below follows this pattern with its own key.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroup), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If

            Return ReturnString

        End Get
    End Property
    ''' <summary>
    ''' Presents whether a resource group is set as a checkbox. The getter is simply
    ''' ResourceGroup.HasValue, so unchecking and checking translate into clearing or choosing a
    ''' group rather than storing a flag of their own.
    ''' </summary>
    Public Property ResourceGroup_IsChecked As Boolean
        Get
            Return Me.ResourceGroup.HasValue
        End Get
        Set(value As Boolean)

            Dim OldValue As Boolean = Me.ResourceGroup.HasValue
            Dim CurrentValue As Guid? = Me.ResourceGroup

            ' Unchecking clears ResourceGroup, which runs that setter's change notifications and
            ' PropertyModified as well as the ones at the end of this setter.
            If value = False Then
                CurrentValue = Nothing
                Me.ResourceGroup = CurrentValue
            Else
                ' Checking picks the first entry of the filtered lookup list. If the list is
                ' Nothing or empty, for example before LoadLookupsAsync has finished or when no
                ' groups are defined, a message is shown and the value stays empty, so the
                ' checkbox reads back as unchecked.
                If Me.AvailableResourceGroupLK Is Nothing OrElse Me.AvailableResourceGroupLK.Count = 0 Then
                    Call DisplayMessage("Select " & ResourceGroup_Label, "No 'Resource Groups' found. Please close this form and define at least one 'Resource Group' in order to select this option")
                Else
                    Me.ResourceGroup_ResourceGroupLK = Me.AvailableResourceGroupLK(0)
                    RaisePropertyChanged(NameOf(ResourceGroup_ResourceGroupLK))
                End If
            End If

            ' These notifications and PropertyModified run on every set, including the failed
            ' check case, so the UI re-reads the checkbox and shows it unchecked again. The old
            ' value passed is the HasValue captured before any change.
            RaisePropertyChanged(NameOf(ResourceGroup_IsChecked))
            RaisePropertyChanged(NameOf(ResourceGroup_Visible))

            Me.PropertyModified(NameOf(ResourceGroup_IsChecked), OldValue)

        End Set
    End Property
    ''' <summary>
    ''' User code decides first: Hide and Show are final. Only Notspecified lets the view mode
    ''' matter. In lookup mode the field is hidden while no group is set; in every other mode it
    ''' shows. Any other enum value hides it. The later _Visible properties reuse this shape and
    ''' differ only in whether lookup mode hides empty values.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LookupMode

                            If ResourceGroup.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' A non-empty tooltip from user code wins. An empty one falls back to the language string
    ''' keyed "ResourceGroup_ToolTip", defaulting to "Enter Resource Group". The other _ToolTip
    ''' properties follow the same rule.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get

            Dim ReturnString As String = UserDefinedToolTip(NameOf(ResourceGroup))
            If ReturnString = "" Then
                ReturnString = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If

            Return ReturnString

        End Get
    End Property
    ''' <summary>
    ''' This is the record key. Without a full model it is read from the lookup record's "ID"
    ''' column, not a "Subject" column, so the lookup record must expose its key under that name.
    ''' </summary>
    <VSEditor("tblSubject", "Subject")>
    Public Property Subject As Guid
        Get

            If IsDesignMode = True Then
                Subject = System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf ItemModel IsNot Nothing Then

                Return ItemModel.Subject

            Else
                Return LKSubjectViewModel.GetValue(Of Guid)("ID")
            End If

        End Get
        Set(value As Guid)

            ' SetRecordID writes the key through this setter, so it takes effect only once
            ' ItemModel exists, and it passes through the same change tracking as user edits.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.Subject

                If Me.ChangePropertyValue(ItemModel.Subject, value, NameOf(Subject)) = True Then
                    Me.RaisePropertyChanged(NameOf(Subject))
                End If

                Me.PropertyModified(NameOf(Subject), OldValue)
            End If

        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(Subject), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If

            Return ReturnString

        End Get
    End Property
    ''' <summary>
    ''' The inner Select has only Case Else, so when user code returns Notspecified the key field
    ''' shows in every view mode, including lookup mode.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Subject))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property Subject_ToolTip As String
        Get

            Dim ReturnString As String = UserDefinedToolTip(NameOf(Subject))
            If ReturnString = "" Then
                ReturnString = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If

            Return ReturnString

        End Get
    End Property
    ''' <summary>
    ''' The attribute limits the description to 30 characters. Edits to this field reach the
    ''' PropertyModified override, which compares against the literal "SubjectDsc" to reset
    ''' translation state, so renaming the property requires changing that string as well.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public Property SubjectDsc As String
        Get

            If IsDesignMode = True Then
                SubjectDsc = "(SubjectDsc Value)"

            ElseIf ItemModel IsNot Nothing Then

                Return ItemModel.SubjectDsc

            Else
                Return LKSubjectViewModel.GetValue(Of String)("SubjectDsc")
            End If

        End Get
        Set(value As String)

            ' A Nothing value is ignored entirely: no change and no PropertyModified call.
            ' Clearing the description therefore has to assign an empty string.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.SubjectDsc

                    If Me.ChangePropertyValue(ItemModel.SubjectDsc, value, NameOf(SubjectDsc)) = True Then
                        Me.RaisePropertyChanged(NameOf(SubjectDsc))
                    End If

                    Me.PropertyModified(NameOf(SubjectDsc), OldValue)
                End If
            End If

        End Set
    End Property

    Public ReadOnly Property SubjectDsc_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(SubjectDsc), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If

            Return ReturnString

        End Get
    End Property
    ''' <summary>
    ''' In lookup mode the description hides when it equals "". Visual Basic treats Nothing as equal
    ''' to "" in this comparison, so a missing description hides it as well.
    ''' </summary>
    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(SubjectDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LookupMode

                            If SubjectDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property SubjectDsc_ToolTip As String
        Get

            Dim ReturnString As String = UserDefinedToolTip(NameOf(SubjectDsc))
            If ReturnString = "" Then
                ReturnString = XperiosLanguage.GetLanguageString("SubjectDsc_ToolTip", "Enter Subject")
            End If

            Return ReturnString

        End Get
    End Property

    ''' <summary>
    ''' Custom text from GetAbbrv wins. If it is empty, the abbreviation comes from the lookup
    ''' record when one exists. Otherwise CoreFunctions.GetAbbreviation is applied to DisplayName,
    ''' which may itself be "Adding New Record" for a new, unnamed subject.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get

            If IsDesignMode = True Then
                AbbrvDsc = "AB"
            Else

                Dim ReturnString As String = Me.GetAbbrv

                If ReturnString = "" Then
                    If Me.LKViewModel Is Nothing Then
                        ReturnString = CoreFunctions.GetAbbreviation(Me.DisplayName)
                    Else
                        ReturnString = Me.LKViewModel.AbbrvDsc
                    End If
                End If

                Return ReturnString

            End If

        End Get
    End Property
    ''' <summary>
    ''' The result is chosen in this order: custom text from GetDisplayName, then the lookup
    ''' record's name when LKViewModel is set, then SubjectDsc. Example: with no custom name, no
    ''' lookup record, an empty description and an added model, the result is "Adding New Record".
    ''' With the same setup on an unmodified loaded model, the result is "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get

            Dim ReturnType As String = GetDisplayName()

            If ReturnType = "" Then
                If Me.LKViewModel Is Nothing Then
                    ReturnType = If(SubjectDsc Is Nothing, "", SubjectDsc)

                    If ReturnType = "" Then
                        If ItemModel IsNot Nothing Then
                            If ItemModel.IsAdded Then
                                ReturnType = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    ReturnType = Me.LKViewModel.DisplayName
                End If
            End If

            Return ReturnType

        End Get
    End Property
    Public Property SubjectLanguageViewModelCollection As SubjectLanguageViewModelCollection
        Get
            Return Me._SubjectLanguageViewModelCollection
        End Get
        Set(value As SubjectLanguageViewModelCollection)
            Me._SubjectLanguageViewModelCollection = value
        End Set
    End Property
    ''' <summary>
    ''' This property is a pass-through to the collection's current row, so both views always agree.
    ''' Change notifications fire only when ChangePropertyValue reports that the row actually
    ''' changed.
    ''' </summary>
    Public Property CurrentSubjectLanguageViewModel As SubjectLanguageViewModel
        Get
            Return Me.SubjectLanguageViewModelCollection.CurrentListViewModel
        End Get
        Set(value As SubjectLanguageViewModel)
            If Me.ChangePropertyValue(Me.SubjectLanguageViewModelCollection.CurrentListViewModel, value) = True Then
                Me.RaisePropertyChanged(NameOf(CurrentSubjectLanguageViewModel))
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the base LKViewModel typed for subjects. The field getters above fall back to it
    ''' whenever ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKSubjectViewModel As LKSubjectViewModel
        Get

            Return LKViewModel

        End Get
    End Property
    Private Property ParentExtractViewModel As SubjectViewModel
        Get
            Return Me._ParentExtractViewModel
        End Get
        Set(value As SubjectViewModel)
            Me._ParentExtractViewModel = value
        End Set
    End Property
    ''' <summary>
    ''' The parameterless form does not call InitialiseViewModel, so DefineDependantViewModels and
    ''' the translation flag defaults are not applied by this constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub
    ''' <summary>
    ''' Root, parent and the complex flag are assigned before InitialiseViewModel runs, so that
    ''' initialisation can already see them.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New()

        MyBase.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        MyBase.InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' The child collection receives this view model as its parent, which lets AddSubjectLanguage
    ''' and SyncTranslationsAsync work on the same rows that are shown on screen.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()

        Me.SubjectLanguageViewModelCollection = New SubjectLanguageViewModelCollection(RootViewModel, Me, True)

    End Sub
    ''' <summary>
    ''' Switching lookup values empties the translation rows, passing True to ClearCollection, and
    ''' always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean

        Me.SubjectLanguageViewModelCollection.ClearCollection(True)

        Return True

    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)

        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()

        SubjectLanguageViewModelCollection.ClearCollection(True)
    End Sub

    ''' <summary>
    ''' Creates the model row through ItemModel, so ItemModel must be loaded. It wraps the row for
    ''' the child collection, marks the subject modified, and refreshes the list with the new row
    ''' last. SyncTranslationsAsync calls this once per language for new subjects and then fills in
    ''' the returned view model.
    ''' </summary>
    Public Function AddSubjectLanguage() As SubjectLanguageViewModel

        Dim ReturnModel As SubjectLanguageModel = ItemModel.AddSubjectLanguage
        Dim ReturnViewModel As New SubjectLanguageViewModel(Me.SubjectLanguageViewModelCollection, True, ReturnModel, Nothing, False)

        Me.Modified = True
        Me.SubjectLanguageViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)

        Return ReturnViewModel

    End Function
    ''' <summary>
    ''' Routes the key through the Subject setter, so it is tracked like an edit and is ignored
    ''' while ItemModel is Nothing.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Subject = ID
    End Sub


    ' Define Lookup Tables
    Public Property LanguageLK As List(Of LKLanguageViewModel)
        Get
            Return Me._LanguageLK
        End Get
        Set(value As List(Of LKLanguageViewModel))
            Me._LanguageLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filters the loaded language list with the key "Language". It returns Nothing, not an empty
    ''' list, until LoadLookupsAsync has assigned LanguageLK.
    ''' </summary>
    Public ReadOnly Property AvailableLanguageLK As List(Of LKLanguageViewModel)
        Get

            If LanguageLK IsNot Nothing Then
                Return FilterLookup(Of LKLanguageViewModel)("Language", LanguageLK)
            Else
                Return Nothing
            End If

        End Get
    End Property
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            Return Me._ResourceGroupLK
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            Me._ResourceGroupLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filters the loaded resource group list with the key "ResourceGroup". ResourceGroup_IsChecked
    ''' treats a Nothing result the same as an empty one when offering a default group.
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get

            If ResourceGroupLK IsNot Nothing Then
                Return FilterLookup(Of LKResourceGroupViewModel)(NameOf(ResourceGroup), Me.ResourceGroupLK)
            Else
                Return Nothing
            End If

        End Get
    End Property


    ''' <summary>
    ''' This value and the other ResourceGroup_ properties below come from the currently selected
    ''' resource group lookup record, read through the null-conditional operator. For this String
    ''' property, no selection simply yields Nothing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc As String
        Get

            If IsDesignMode = True Then
                ResourceGroup_ResourceGroupDsc = "(ResourceGroupDsc Value)"
            Else

                Return ResourceGroup_ResourceGroupLK?.ResourceGroupDsc

            End If

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroup_ResourceGroupDsc), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If

            Return ReturnString

        End Get
    End Property
    ''' <summary>
    ''' In lookup mode the description hides when it is empty or Nothing, following the string
    ''' comparison rule noted for SubjectDsc_Visible.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_ResourceGroupDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LookupMode

                            If ResourceGroup_ResourceGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The category, VAT code and ledger code are read from the same selected lookup record. Their
    ''' visibility rules ignore lookup mode and show whenever user code returns Notspecified.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public ReadOnly Property ResourceGroup_ResourceCategory As Guid
        Get

            If IsDesignMode = True Then
                ResourceGroup_ResourceCategory = System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else

                Return ResourceGroup_ResourceGroupLK?.ResourceCategory

            End If

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategory_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroup_ResourceCategory), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            End If

            Return ReturnString

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_ResourceCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblResourceGroup", "VATCode")>
    Public ReadOnly Property ResourceGroup_VATCode As Guid
        Get

            If IsDesignMode = True Then
                ResourceGroup_VATCode = System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else

                Return ResourceGroup_ResourceGroupLK?.VATCode

            End If

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_VATCode_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroup_VATCode), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return ReturnString

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_VATCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public ReadOnly Property ResourceGroup_LedgerCode As Guid
        Get

            If IsDesignMode = True Then
                ResourceGroup_LedgerCode = System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else

                Return ResourceGroup_ResourceGroupLK?.LedgerCode

            End If

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_LedgerCode_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroup_LedgerCode), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return ReturnString

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_LedgerCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The activity rate is nullable here, so in lookup mode its visibility depends on HasValue
    ''' rather than on a string check.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public ReadOnly Property ResourceGroup_ActivityRate As Guid?
        Get

            If IsDesignMode = True Then
                ResourceGroup_ActivityRate = System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else

                Return ResourceGroup_ResourceGroupLK?.ActivityRate

            End If

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ActivityRate_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroup_ActivityRate), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If

            Return ReturnString

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_ActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LookupMode

                            If ResourceGroup_ActivityRate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' In design mode this returns False directly, without reading the lookup record. OfferForSale
    ''' below follows the same rule.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForHire")>
    Public ReadOnly Property ResourceGroup_OfferForHire As Boolean
        Get

            If IsDesignMode = True Then
                Return False
            Else

                Return ResourceGroup_ResourceGroupLK?.OfferForHire

            End If

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForHire_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroup_OfferForHire), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("OfferForHire", "Offer For Hire")
            End If

            Return ReturnString

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForHire_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_OfferForHire))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblResourceGroup", "OfferForSale")>
    Public ReadOnly Property ResourceGroup_OfferForSale As Boolean
        Get

            If IsDesignMode = True Then
                Return False
            Else

                Return ResourceGroup_ResourceGroupLK?.OfferForSale

            End If

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForSale_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroup_OfferForSale), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
            End If

            Return ReturnString

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForSale_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_OfferForSale))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The form link is nullable. Lookup mode hides it when HasValue is False, matching the
    ''' ActivityRate rule.
    ''' </summary>
    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm As Guid?
        Get

            If IsDesignMode = True Then
                ResourceGroup_AdditionalInformationForm = System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else

                Return ResourceGroup_ResourceGroupLK?.AdditionalInformationForm

            End If

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroup_AdditionalInformationForm), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If

            Return ReturnString

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_AdditionalInformationForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LookupMode

                            If ResourceGroup_AdditionalInformationForm.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The key is a literal string rather than a NameOf, so label and visibility overrides in user
    ''' code must use exactly "ResourceGroup_Archive".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Archive_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc("ResourceGroup_Archive", ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return ReturnString

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceGroup_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The category description comes from the resource group lookup record even though the
    ''' attribute names the resource category table. Lookup mode hides it when it is empty.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc As String
        Get

            If IsDesignMode = True Then
                ResourceGroup_ResourceCategoryDsc = "(ResourceCategoryDsc Value)"
            Else

                Return ResourceGroup_ResourceGroupLK?.ResourceCategoryDsc

            End If

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroup_ResourceCategoryDsc), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If

            Return ReturnString

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_ResourceCategoryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LookupMode

                            If ResourceGroup_ResourceCategoryDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The attribute limits the category type to one character. Lookup mode hides it when it is
    ''' empty or Nothing.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType As String
        Get

            If IsDesignMode = True Then
                ResourceGroup_ResourceCategoryType = "(ResourceCategoryType Value)"
            Else

                Return ResourceGroup_ResourceGroupLK?.ResourceCategoryType

            End If

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label As String
        Get

            Dim ReturnString As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroup_ResourceCategoryType), ReturnString) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If

            Return ReturnString

        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_ResourceCategoryType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LookupMode

                            If ResourceGroup_ResourceCategoryType = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else

                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' This flag is toggled by the OverrideTranslation command and reset to False by
    ''' InitialiseViewModel and ViewModeChanged. It notifies only when ChangePropertyValue reports a
    ''' real change.
    ''' </summary>
    Public Property OverrideTranslation As Boolean
        Get
            Return Me.m_OverrideTranslation
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Me.m_OverrideTranslation, value) Then
                RaisePropertyChanged(NameOf(OverrideTranslation))
            End If
        End Set
    End Property

    ''' <summary>
    ''' True means the translation rows match the current description. The flag is set by
    ''' InitialiseViewModel and by a successful SyncTranslationsAsync. It is cleared by
    ''' ViewModeChanged and by any SubjectDsc edit, and OKToSaveAsync checks it before saving.
    ''' </summary>
    Public Property HasSyncRun As Boolean
        Get
            Return Me.m_HasSyncRun
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Me.m_HasSyncRun, value) Then
                RaisePropertyChanged(NameOf(HasSyncRun))
            End If
        End Set
    End Property
    ''' <summary>
    ''' True after the description has been edited, and False again after a successful sync.
    ''' Together with edit mode and a Modified state, it controls whether the RefreshTranslation
    ''' toolbar button is shown.
    ''' </summary>
    Public Property HasSubjectChanged As Boolean
        Get
            Return Me.m_HasSubjectChanged
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Me.m_HasSubjectChanged, value) Then
                RaisePropertyChanged(NameOf(HasSubjectChanged))
            End If
        End Set
    End Property
    ''' <summary>
    ''' These three labels skip the user-code lookup and come straight from the language table.
    ''' </summary>
    Public ReadOnly Property SubjectLanguage_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SubjectLanguage", "Subject Language")
        End Get
    End Property

    Public ReadOnly Property Translations_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(Translations_Label), "Manage the translations of the Subject name for your additional languages")
        End Get
    End Property
    Public ReadOnly Property OverrideTranslation_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("OverrideTranslation", "Override Translation")
        End Get
    End Property
    ''' <summary>
    ''' The flags are set before base initialisation, so a freshly initialised record starts with no
    ''' override and counts as already synced.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()

        OverrideTranslation = False
        HasSyncRun = True

        Call MyBase.InitialiseViewModel()

    End Sub
    ''' <summary>
    ''' Runs after the base method, so this mask replaces whatever the base or the caller set. Every
    ''' fetch therefore includes the translation rows.
    ''' </summary>
    Public Overrides Sub BeforeGetItem()
        Call MyBase.BeforeGetItem()

        IncludeDependantsMask = SubjectDependantEnum.SubjectLanguageModel
    End Sub
    ''' <summary>
    ''' A view-mode switch drops the override and marks translations as not synced. It leaves
    ''' HasSubjectChanged as it was, so the save prompt still depends on whether the description was
    ''' edited.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        MyBase.ViewModeChanged()

        OverrideTranslation = False

        HasSyncRun = False

    End Sub
    ''' <summary>
    ''' Base tracking runs first. A SubjectDsc edit then clears HasSyncRun and sets
    ''' HasSubjectChanged. The toolbar is refreshed on every edit, so button visibility based on
    ''' ShowToolBarTool is re-evaluated right away.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)

        Call MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        If PropertyName = "SubjectDsc" Then
            HasSyncRun = False
            HasSubjectChanged = True
        End If

        ToolbarCoordinator.RefreshToolbarOnce()

    End Sub
    ''' <summary>
    ''' Adds a separator and two buttons after the base items. Each visibility lambda calls
    ''' ShowToolBarTool whenever the toolbar is refreshed, so the buttons follow the current state.
    ''' The keys "OverrideTranslation" and "RefreshTranslation" must match the strings that
    ''' ShowToolBarTool and ProcessCommandAsync switch on.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        Me.ToolBarItems = MyBase.DefineMenuToolBar()

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep3", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "OverrideTranslation", .ToolBarToolTip = XperiosLanguage.GetLanguageString("OverrideTranslation", "Override Translation"), .ButtonPath = "ReplaceItem", .ToolBarItemVisibleAction = (Function() ShowToolBarTool(NameOf(OverrideTranslation)))})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RefreshTranslation", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RefreshTranslations", "RefreshAsync Translations"), .ButtonPath = "Refresh", .ToolBarItemVisibleAction = (Function() ShowToolBarTool("RefreshTranslation"))})

        Return ToolBarItems

    End Function
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        Select Case ToolBarItemKey
            ' Override is offered only in edit mode when the translation list has a current row.
            Case NameOf(OverrideTranslation)

                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.SubjectLanguageViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    Return True
                Else
                    Return False
                End If
            ' Refresh is offered only in edit mode when the record state is Modified and the
            ' description has changed since the last sync. Added records never show it; their
            ' translations are generated during save instead.
            Case "RefreshTranslation"
                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso ObjectState = DataEnums.ObjectStateEnum.Modified AndAlso HasSubjectChanged Then
                    Return True
                Else
                    Return False
                End If

            Case Else
                ' Keys not handled here return the base result.
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select

    End Function

    ' Perform Command Functions
    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        ' Once base validation succeeds, a new record gets its translations generated here, and
        ' the sync result replaces the base result. A failed sync therefore stops the save.
        ' Records in any other state pass the base result through unchanged.
        Dim BeforeUpdate As ServerReplyContext = Await MyBase.BeforeUpdateUserCodeAsync()
        If BeforeUpdate.Success Then

            If Me.ObjectState = DataEnums.ObjectStateEnum.Added Then

                BeforeUpdate = Await SyncTranslationsAsync()

            End If

        End If

        Return BeforeUpdate

    End Function

    ''' <summary>
    ''' This runs only when the model has unsaved changes, translations are not synced and the
    ''' description has changed. Example: after a rename and a "yes" answer, the sync result is
    ''' returned directly and MyBase.OKToSaveAsync is skipped. A "no" answer, or any case failing
    ''' the checks, goes to the base validation.
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        Dim ReturnContext As New ServerReplyContext

        If Me.ItemModel.IsModified() Then
            If Me.HasSyncRun = False Then
                If Me.HasSubjectChanged Then
                    If Question(XperiosLanguage.GetLanguageString("RefreshTranslations_Header", "RefreshAsync Translations?"), XperiosLanguage.GetLanguageString("RefreshTranslations_Question", "Translations have not be refreshed and may not match with your Subject name. Press 'yes' to refresh before saving.")) Then
                        ReturnContext = Await SyncTranslationsAsync()
                        Return ReturnContext
                    End If
                End If
            End If
        End If

        ReturnContext = Await MyBase.OKToSaveAsync()

        Return ReturnContext

    End Function
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        ' OverrideTranslation and RefreshTranslation are handled entirely here and never reach the
        ' base. DeleteRecord reaches the base only if every link check below passes. Any other
        ' command goes straight to the base.
        Select Case CType(Param, String)
            Case NameOf(OverrideTranslation)

                Me.OverrideTranslation = Not Me.OverrideTranslation

                Return New CommandReplyContext(True)

            Case "RefreshTranslation"

                ' A failed sync is only displayed. The command still reports success, so the
                ' caller does not see the failure.
                Dim lSyncReplyContext As ServerReplyContext = Await SyncTranslationsAsync()

                If lSyncReplyContext.Success = False Then
                    DisplayErrorMessage("Refresh Translations", lSyncReplyContext.ErrorContext, True, Nothing)
                End If

                Return New CommandReplyContext(True)

            ' The checks run in this order: groups, auditions, exam sessions, prospectus items,
            ' tuition applicants. The first blocking link or lookup failure shows a message and
            ' returns before the base delete runs. Archived groups, auditions, exam sessions and
            ' prospectus items do not block.
            Case "DeleteRecord"

                Using SubjectGroupProxy As New GroupSubjectProxy

                    Dim lGroupSubjectLKResultEnumator As IEnumerator(Of LKGroupSubjectModel) = Nothing

                    ' Lists every group link for this subject. Each link is then resolved into its
                    ' group so the group's archive flag and name can be checked.
                    Dim lGroupSubjectReplyContext As ServerLKModelListReplyContext(Of LKGroupSubjectModel) = Await SubjectGroupProxy.GroupSubjectLookupBySubjectAsync(Me.Subject)

                    If lGroupSubjectReplyContext.ModelList.Count > 0 Then

                        Dim lGroupProxy As New GroupProxy

                        Try

                            lGroupSubjectLKResultEnumator = lGroupSubjectReplyContext.ModelList.GetEnumerator

                            Do While lGroupSubjectLKResultEnumator.MoveNext

                                Dim lGroupSubjectLKResult As LKGroupSubjectModel = lGroupSubjectLKResultEnumator.Current

                                Dim lGroupReplyContext As ServerLKModelReplyContext(Of LKGroupModel) = Await lGroupProxy.GroupLookupItemAsync(lGroupSubjectLKResult.GroupID)

                                ' A failed group lookup aborts the delete rather than skipping
                                ' that link.
                                If lGroupReplyContext.Success = False Then
                                    DisplayErrorMessage("Delete Subject", lGroupReplyContext.ErrorContext, True, Nothing)
                                    Return New CommandReplyContext(True)

                                Else

                                    If lGroupReplyContext.Model.Archive = False Then
                                        Call DisplayMessage("Delete Subject", "This subject is currently assigned to the Group " & lGroupReplyContext.Model.GroupDsc & " - please remove from this group before deleting/archiving or Archive the Group")
                                        Return New CommandReplyContext(True)
                                    End If

                                End If
                            Loop

                        Finally

                            ' The Finally block releases the enumerator and the group proxy both
                            ' on normal completion and on the early returns above.
                            If lGroupSubjectLKResultEnumator IsNot Nothing Then
                                lGroupSubjectLKResultEnumator.Dispose()
                            End If

                            lGroupProxy?.Dispose()

                        End Try

                    End If

                End Using

                Using AuditionSubjectProxy As New AuditionSubjectProxy

                    Dim lAuditionSubjectLKResultEnumator As IEnumerator(Of LKAuditionSubjectModel) = Nothing

                    ' Audition links are checked exactly like group links: resolve each one, stop
                    ' on a lookup failure, and block when the audition is not archived.
                    Dim lAuditionSubjectReplyContext As ServerLKModelListReplyContext(Of LKAuditionSubjectModel) = Await AuditionSubjectProxy.AuditionSubjectLookupBySubjectAsync(Me.Subject)

                    If lAuditionSubjectReplyContext.ModelList.Count > 0 Then

                        Dim lAuditionProxy As New AuditionProxy

                        Try

                            lAuditionSubjectLKResultEnumator = lAuditionSubjectReplyContext.ModelList.GetEnumerator

                            Do While lAuditionSubjectLKResultEnumator.MoveNext

                                Dim lAuditionSubjectLKResult As LKAuditionSubjectModel = lAuditionSubjectLKResultEnumator.Current

                                Dim lAuditionReplyContext As ServerLKModelReplyContext(Of LKAuditionModel) = Await lAuditionProxy.AuditionLookupItemAsync(lAuditionSubjectLKResult.Audition)

                                If lAuditionReplyContext.Success = False Then
                                    DisplayErrorMessage("Delete Subject", lAuditionReplyContext.ErrorContext, True, Nothing)
                                    Return New CommandReplyContext(True)

                                Else

                                    If lAuditionReplyContext.Model.Archive = False Then
                                        Call DisplayMessage("Delete Subject", "This subject is currently assigned to the Audition " & lAuditionReplyContext.Model.AuditionDsc & " - please remove from this Audition before deleting/archiving or Archive the Audition")
                                        Return New CommandReplyContext(True)
                                    End If

                                End If
                            Loop

                        Finally

                            If lAuditionSubjectLKResultEnumator IsNot Nothing Then
                                lAuditionSubjectLKResultEnumator.Dispose()
                            End If

                            lAuditionProxy?.Dispose()

                        End Try

                    End If

                End Using

                Using ExamSessionSubjectProxy As New ExamSessionSubjectProxy

                    Dim lExamSessionSubjectLKResultEnumator As IEnumerator(Of LKExamSessionSubjectModel) = Nothing

                    ' Exam session links follow the same pattern, blocking on any non-archived
                    ' session.
                    Dim lExamSessionSubjectReplyContext As ServerLKModelListReplyContext(Of LKExamSessionSubjectModel) = Await ExamSessionSubjectProxy.ExamSessionSubjectLookupBySubjectAsync(Me.Subject)

                    If lExamSessionSubjectReplyContext.ModelList.Count > 0 Then

                        Dim lExamSessionProxy As New ExamSessionProxy

                        Try

                            lExamSessionSubjectLKResultEnumator = lExamSessionSubjectReplyContext.ModelList.GetEnumerator

                            Do While lExamSessionSubjectLKResultEnumator.MoveNext

                                Dim lExamSessionSubjectLKResult As LKExamSessionSubjectModel = lExamSessionSubjectLKResultEnumator.Current

                                Dim lExamSessionReplyContext As ServerLKModelReplyContext(Of LKExamSessionModel) = Await lExamSessionProxy.ExamSessionLookupItemAsync(lExamSessionSubjectLKResult.ExamSession)

                                If lExamSessionReplyContext.Success = False Then
                                    DisplayErrorMessage("Delete Subject", lExamSessionReplyContext.ErrorContext, True, Nothing)
                                    Return New CommandReplyContext(True)

                                Else

                                    If lExamSessionReplyContext.Model.Archive = False Then
                                        Call DisplayMessage("Delete Subject", "This subject is currently assigned to the Exam Session " & lExamSessionReplyContext.Model.ExamSessionDsc & " - please remove from this Exam Session before deleting/archiving or Archive the ExamSession")
                                        Return New CommandReplyContext(True)
                                    End If

                                End If
                            Loop

                        Finally

                            If lExamSessionSubjectLKResultEnumator IsNot Nothing Then
                                lExamSessionSubjectLKResultEnumator.Dispose()
                            End If

                            lExamSessionProxy?.Dispose()

                        End Try

                    End If

                End Using

                Using ProspectusItemSubjectProxy As New ProspectusItemSubjectProxy

                    Dim lProspectusItemSubjectLKResultEnumator As IEnumerator(Of LKProspectusItemSubjectModel) = Nothing

                    ' Prospectus item links follow the same pattern. They also build text
                    ' describing where the blocking item is placed, for use in the message.
                    Dim lProspectusItemSubjectReplyContext As ServerLKModelListReplyContext(Of LKProspectusItemSubjectModel) = Await ProspectusItemSubjectProxy.ProspectusItemSubjectLookupBySubjectAsync(Me.Subject)

                    If lProspectusItemSubjectReplyContext.ModelList.Count > 0 Then

                        Dim lProspectusItemProxy As New ProspectusItemProxy

                        Try

                            lProspectusItemSubjectLKResultEnumator = lProspectusItemSubjectReplyContext.ModelList.GetEnumerator

                            Do While lProspectusItemSubjectLKResultEnumator.MoveNext

                                Dim lProspectusItemSubjectLKResult As LKProspectusItemSubjectModel = lProspectusItemSubjectLKResultEnumator.Current

                                Dim lProspectusItemReplyContext As ServerLKModelReplyContext(Of LKProspectusItemModel) = Await lProspectusItemProxy.ProspectusItemLookupItemAsync(lProspectusItemSubjectLKResult.ProspectusItem)

                                If lProspectusItemReplyContext.Success = False Then
                                    DisplayErrorMessage("Delete Subject", lProspectusItemReplyContext.ErrorContext, True, Nothing)
                                    Return New CommandReplyContext(True)

                                Else

                                    ' This default location text is used when the item has neither
                                    ' a venue nor a prospectus, or when the venue lookup fails.
                                    Dim lOnString As String = " on General Propsectus"

                                    If lProspectusItemReplyContext.Model.Archive = False Then

                                        ' A venue takes precedence over a prospectus. The contact
                                        ' name is used only when the contact lookup succeeds and
                                        ' returns a model; otherwise the default text stays.
                                        If lProspectusItemReplyContext.Model.VenueID.HasValue Then
                                            Using lContactProxy As New ContactProxy
                                                Dim ContactReply As ServerLKModelReplyContext(Of LKContactModel) = Await lContactProxy.ContactLookupItemAsync(lProspectusItemReplyContext.Model.VenueID.Value)
                                                If ContactReply.Success AndAlso ContactReply.Model IsNot Nothing Then
                                                    lOnString = " at " & ContactReply.Model.ContactName
                                                End If
                                            End Using
                                        ElseIf lProspectusItemReplyContext.Model.Prospectus.HasValue Then
                                            Using lProspectusProxy As New ProspectusProxy
                                                Dim lProspectusReply As ServerLKModelReplyContext(Of LKProspectusModel) = Await lProspectusProxy.ProspectusLookupItemAsync(lProspectusItemReplyContext.Model.Prospectus.Value)
                                                lOnString = " on General Prospectus " & lProspectusReply.Model.ProspectusDsc
                                            End Using
                                        End If

                                        Call DisplayMessage("Delete Subject", "This subject is currently assigned to the Prospectus Item " & lProspectusItemReplyContext.Model.DescriptionDetail & lOnString & " - please remove from this ProspectusItem before deleting/archiving or Archive the ProspectusItem")
                                        Return New CommandReplyContext(True)
                                    End If

                                End If
                            Loop

                        Finally

                            If lProspectusItemSubjectLKResultEnumator IsNot Nothing Then
                                lProspectusItemSubjectLKResultEnumator.Dispose()
                            End If

                            lProspectusItemProxy?.Dispose()

                        End Try

                    End If

                End Using

                Using lTuitionApplicantProxy As New TuitionApplicantProxy

                    Dim lReplyContext As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await lTuitionApplicantProxy.TuitionApplicantLookupBySubjectAsync(Me.Subject)


                    ' An applicant blocks the delete when its Status occurs within the string
                    ' "WVO", using a substring match. A status of "V" or "WV" matches, for
                    ' example. Applicants with other statuses do not block.
                    If lReplyContext.ModelList.Where(Function(x) "WVO".Contains(x.Status)).Count > 0 Then
                        Call DisplayMessage("Delete Subject", "This subject is currently assigned to one or more Tuition Applicants currently on the Waiting List or under Offer - please edit these Tuition Applicants before deleting/archiving")
                        Return New CommandReplyContext(True)
                    End If

                End Using

        End Select

        ' This is reached by unhandled commands, and by DeleteRecord only after all link checks
        ' pass.
        Return Await MyBase.ProcessCommandAsync(Param)

    End Function

    ''' <summary>
    ''' For a new record, this creates one translated row per other language. For a modified record,
    ''' it re-translates the existing rows. In both cases it then sends all rows to the server, sets
    ''' the sync flags and refreshes the list. Any failed server or translator reply returns at
    ''' once, leaving the flags unchanged.
    ''' </summary>
    Private Async Function SyncTranslationsAsync() As Task(Of ServerReplyContext)

        Dim ReturnContext As New ServerReplyContext

        Dim LanguageList As New List(Of LanguageModel)
        Dim SubjectLanguageModelList As New List(Of SubjectLanguageModel)

        Using LanguageProxy As New LanguageProxy

            ' The page size equals the number of entries in the supported language list, so all
            ' configured languages arrive in one request starting at offset 0.
            Dim ReplyContext As ServerModelListReplyContext(Of LanguageModel) = Await LanguageProxy.GetLanguageModelListAsync(False, 0, Zendevio.Models.Culture.ZendevioSupportedLanguageList.Count)

            If ReplyContext.Success = False Then
                Return ReplyContext.ToServerReplyContext
            Else
                ' The current configuration language is removed because the subject description is
                ' already in that language. Example: if the server returns English, French and
                ' German and English is configured, LanguageList holds French and German.
                LanguageList = ReplyContext.ModelList.Where(Function(x) x.Language <> XperiosViewModel.CurrentConfiguration.Language).ToList
            End If

        End Using


        Select Case Me.ObjectState
            Case DataEnums.ObjectStateEnum.Added

                ' Progress is scaled to the number of languages. In the example above it advances
                ' by one step for each of the two languages.
                Using UnitOfWork As New UnitOfScreenUpdate(Me, XperiosLanguage.GetLanguageString("GeneratingTranslations_Label", "Generating Translations"), LanguageList.Count, 100)

                    For Each lLanguageModel In LanguageList

                        ' Each row is added before its translation is fetched. If the translator
                        ' fails partway, rows already added for earlier languages remain in the
                        ' collection.
                        Dim lNewSubjectLanguage As SubjectLanguageViewModel = Me.AddSubjectLanguage
                        Dim lNewDescription As String = ""

                        Using lTranslatorProxy As New TranslatorProxy

                            Dim lReplyContext As ServerObjectReplyContext(Of String) = Await lTranslatorProxy.TranslateTextAsync(lLanguageModel.LanguageCode, Me.SubjectDsc)

                            If lReplyContext.Success = False Then
                                Return lReplyContext.ToServerReplyContext
                            Else
                                lNewDescription = lReplyContext.ReplyObject
                            End If

                        End Using


                        lNewSubjectLanguage.Language = lLanguageModel.Language
                        lNewSubjectLanguage.SubjectDsc = lNewDescription
                        ' New rows are marked Added here; the loop further down changes every row
                        ' to Modified before the server update.
                        lNewSubjectLanguage.ObjectState = DataEnums.ObjectStateEnum.Added
                        UnitOfWork.IncrementProgress(1)
                    Next
                End Using


            Case DataEnums.ObjectStateEnum.Modified

                Using UnitOfWork As New UnitOfScreenUpdate(Me, XperiosLanguage.GetLanguageString("GeneratingTranslations_Label", "Generating Translations"), Me.SubjectLanguageViewModelCollection.VmFilteredList.Count, 100)

                    ' Only rows currently in the filtered list are refreshed. No rows are created
                    ' for languages missing from the list.
                    For Each lSubjectLanguageViewModel In Me.SubjectLanguageViewModelCollection.VmFilteredList
                        Dim lNewDescription As String = ""

                        Using lTranslatorProxy As New TranslatorProxy

                            Dim lLanguageModel As LanguageModel = LanguageList.Where(Function(x) x.Language = lSubjectLanguageViewModel.Language).FirstOrDefault()

                            ' Rows whose language is not in LanguageList are skipped but still
                            ' count toward progress, so the progress total stays accurate. This
                            ' covers the configured language, which was excluded above.
                            If lLanguageModel Is Nothing Then
                                UnitOfWork.IncrementProgress(1)
                                Continue For
                            End If

                            Dim lReplyContext As ServerObjectReplyContext(Of String) = Await lTranslatorProxy.TranslateTextAsync(lLanguageModel.LanguageCode, Me.SubjectDsc)

                            If lReplyContext.Success = False Then
                                Return lReplyContext.ToServerReplyContext
                            Else
                                lNewDescription = lReplyContext.ReplyObject
                            End If

                        End Using

                        lSubjectLanguageViewModel.SubjectDsc = lNewDescription
                        UnitOfWork.IncrementProgress(1)
                    Next
                End Using


        End Select

        ' In both states, every filtered row is set to Modified and sent together in one list
        ' update. Records in any other state skip the server call but still have their flags set
        ' below.
        If Me.ObjectState = DataEnums.ObjectStateEnum.Modified OrElse Me.ObjectState = DataEnums.ObjectStateEnum.Added Then
            SubjectLanguageModelList = New List(Of SubjectLanguageModel)

            For Each SubjectLanguage In Me.SubjectLanguageViewModelCollection.VmFilteredList

                SubjectLanguage.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Modified
                SubjectLanguageModelList.Add(SubjectLanguage.ItemModel)
            Next

            Using SubjectLanguageProxy As New SubjectLanguageProxy

                Dim lSubjectLanguageProxyReplyContext As ServerReplyContext = Await SubjectLanguageProxy.UpdateSubjectLanguageModelListAsync(SubjectLanguageModelList)

                If lSubjectLanguageProxyReplyContext.Success = False Then
                    Return lSubjectLanguageProxyReplyContext
                End If

            End Using


        End If

        ' Sync state is recorded only after every call above has succeeded. The subject is marked
        ' modified so the new rows become part of the pending save.
        Me.HasSyncRun = True
        Modified = True
        Me.HasSubjectChanged = False

        Me.RaisePropertyChanged(NameOf(SubjectLanguageViewModelCollection))
        Me.SubjectLanguageViewModelCollection.RefreshCollectionList()

        Return New ServerReplyContext()

    End Function
    ''' <summary>
    ''' Stores the key first because the other overload loads by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)


    End Function
    ''' <summary>
    ''' The mask stored here is replaced by BeforeGetItem a few lines later, so the request asks for
    ''' translation rows whatever mask the caller passed.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports that no reload is needed, an empty reply is returned
        ' and nothing below runs.
        Dim RequiresUpdate As Boolean = Await Me.UpdateRequiredAsync()

        If RequiresUpdate = False Then
            Return New ServerReplyContext
        End If

        ' Lookup loading is started without being awaited, so the record can arrive before the
        ' lookup lists do. Properties that read ResourceGroupLK or LanguageLK may briefly see
        ' Nothing.
        Me.LoadLookupsAsync().ContinueWith(Sub() Me.LookupsLoaded = True).ConfigureAwait(False)

        BeforeGetItem()

        Using lSubjectProxy As New SubjectProxy(UseMaster, False)

            Dim lSubjectReplyContext As ServerModelReplyContext(Of SubjectModel) = Await lSubjectProxy.GetSubjectModelAsync(Me.ID, Me.IncludeDependantsMask)

            If lSubjectReplyContext.Success Then

                ' A successful reply without a model is turned into a failure carrying a not-found
                ' message that includes the requested ID.
                If lSubjectReplyContext.Model Is Nothing Then
                    lSubjectReplyContext.ResultInformation = ""
                    lSubjectReplyContext.Success = False
                    lSubjectReplyContext.ErrorContext = New ErrorContext("Subject with ID " & Me.ID.ToString() & " not found", "", "")
                    Return lSubjectReplyContext.ToServerReplyContext
                End If

                ' The model is assigned before linked tables are loaded, because
                ' LoadLinkedTablesAsync reads the translation rows from ItemModel. Modified is
                ' cleared last so that loading leaves the record clean.
                Me.ItemModel = lSubjectReplyContext.Model

                Await LoadLinkedTablesAsync()

                Await AfterGetItemAsync().ConfigureAwait(False)

                Me.Modified = False
            End If

            Return lSubjectReplyContext.ToServerReplyContext

        End Using


    End Function
    ''' <summary>
    ''' The lookup record is fetched only once; while LKViewModel is set, an empty reply is
    ''' returned. Lookups are awaited only after a successful fetch.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        If Me.LKViewModel Is Nothing Then
            Using SubjectProxy As New SubjectProxy(UseMaster, False)

                Dim SubjectReplyContext = Await SubjectProxy.SubjectLookupItemAsync(Me.ID)

                If SubjectReplyContext.Success Then
                    Me.LKViewModel = New LKSubjectViewModel With {.LKSubjectModel = SubjectReplyContext.Model}
                    Await Me.LoadLookupsAsync().ConfigureAwait(False)
                End If

                Return SubjectReplyContext
            End Using
        End If

        Return New ServerReplyContext

    End Function
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' The And expression is a bit test, and any non-zero result counts as true. The collection
        ' is refreshed with the current row kept.
        If IncludeDependantsMask And SubjectDependantEnum.SubjectLanguageModel Then
            Await Me.SubjectLanguageViewModelCollection.LoadDependantListAsync(Me.ItemModel.SubjectLanguageModels)
            Me.SubjectLanguageViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Current)
        End If

        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

    End Function
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Process-level user code runs first and gates everything else. The model update, its
        ' user-code hooks and the lookup refresh run only when the model is added, modified or
        ' deleted. The after-process hook runs whenever the earlier steps succeeded, even if the
        ' item had no changes.
        Dim ReturnContext As ServerReplyContext = Await MyBase.BeforeUpdateProcessUserCodeAsync().ConfigureAwait(False)

        If ReturnContext.Success Then

            Using lSubjectProxy As New SubjectProxy(Me.UseMaster, False)

                If Me.ItemModel.IsAddedOrModifiedOrDeleted() Then

                    ' For added records, this step generates and saves the translations before the
                    ' subject itself is updated, as described in BeforeUpdateUserCodeAsync.
                    ReturnContext = Await BeforeUpdateUserCodeAsync.ConfigureAwait(False)

                    If ReturnContext.Success Then

                        ' The stage counter is raised before the update and the progress counter
                        ' after it, so progress reporting counts this server call as one stage.
                        Me.UpdateStages += 1

                        ReturnContext = Await lSubjectProxy.UpdateSubjectModelAsync(Me.ItemModel).ConfigureAwait(False)

                        Me.UpdateProgress += 1

                    End If

                    If ReturnContext.Success Then

                        ReturnContext = Await Me.AfterUpdateUserCodeAsync.ConfigureAwait(False)

                        If ReturnContext.Success Then

                            Me.Modified = False

                            Dim lLKSubjectViewModelCollection As LKSubjectViewModelCollection = Nothing

                            ' The console's lookup list is updated only when it currently holds
                            ' subjects; otherwise Nothing is passed and only the sync calls run.
                            If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKSubjectViewModelCollection Then
                                lLKSubjectViewModelCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKSubjectViewModelCollection)
                            End If

                            Await Me.UpdateLKDataAsync(lSubjectProxy, lLKSubjectViewModelCollection)

                            If lLKSubjectViewModelCollection IsNot Nothing Then
                                lLKSubjectViewModelCollection.RefreshLookupList()
                            End If

                            ' Each translation row updates its own lookup data through a shared
                            ' proxy. Rows without a model are skipped.
                            Using lSubjectLanguageProxy As New SubjectLanguageProxy(Me.UseMaster, False)

                                For Each lSubjectLanguageViewModel In Me.SubjectLanguageViewModelCollection.VmFilteredList
                                    If lSubjectLanguageViewModel.ItemModel IsNot Nothing Then
                                        Await lSubjectLanguageViewModel.UpdateLKDataAsync(lSubjectLanguageProxy)
                                    End If
                                Next

                            End Using

                            Me.SubjectLanguageViewModelCollection.RefreshDependantList()
                            Me.RaisePropertyChanged(NameOf(LKViewModel))
                            ' Changes are accepted last, after UpdateLKDataAsync and the row
                            ' updates have read the WasAdded, WasModified and WasDeleted states.
                            Me.ItemModel.AcceptAllChanges()
                        End If

                    End If

                End If

                If ReturnContext.Success Then
                    ReturnContext = Await AfterUpdateProcessUserCodeAsync.ConfigureAwait(False)
                End If

            End Using

        End If

        Return ReturnContext

    End Function
    ''' <summary>
    ''' Added and modified records push a reduced copy holding only key, description, resource group
    ''' and archive flag through UpdateSubjectToSyncAsync. The lookup list is then patched from a
    ''' fresh server lookup. Deleted records are removed from the list first and then reported
    ''' through DeleteSubjectToSyncAsync.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(SubjectProxy As SubjectProxy, LKSubjectViewModelCollection As LKSubjectViewModelCollection) As Task

        If Me.ItemModel.WasAddedOrModified Then

            ' Updating Change on LK Collection (if exists)
            Dim lSubject As New SubjectModel With {.Subject = Me.Subject, .SubjectDsc = Me.SubjectDsc, .ResourceGroup = Me.ResourceGroup}
            lSubject.Archive = Me.Archive

            Await SubjectProxy.UpdateSubjectToSyncAsync(True, lSubject)

            If LKSubjectViewModelCollection IsNot Nothing Then

                ' The lookup record is fetched again after the update so that list entries reflect
                ' values the server produced. A failed or empty reply leaves the list untouched.
                Dim ReplyContext As ServerLKModelReplyContext(Of LKSubjectModel) = Await SubjectProxy.SubjectLookupItemAsync(Me.Subject)

                If ReplyContext.Success = True Then

                    If ReplyContext.Model IsNot Nothing Then

                        Dim lLKModel As LKSubjectModel = ReplyContext.Model

                        ' A new record is appended and made the current entry. An existing record
                        ' has its model replaced on the entry matching by ID; if no entry matches,
                        ' nothing changes.
                        If Me.ItemModel.WasAdded Then
                            If LKSubjectViewModelCollection.VMLK IsNot Nothing Then

                                Dim lLKViewModel = New LKSubjectViewModel With {.LKSubjectModel = lLKModel}
                                LKSubjectViewModelCollection.VMLK.Add(lLKViewModel)
                                Await LKSubjectViewModelCollection.SetCurrentLKViewModelAsync(lLKViewModel)

                            End If
                        Else

                            If LKSubjectViewModelCollection IsNot Nothing Then
                                If LKSubjectViewModelCollection.VMLK IsNot Nothing Then

                                    Dim lLKViewModel = LKSubjectViewModelCollection.VMLK.Where((Function(x) x.ID = Me.Subject)).FirstOrDefault()

                                    If lLKViewModel IsNot Nothing Then

                                        lLKViewModel.LKSubjectModel = lLKModel

                                    End If

                                End If
                            End If
                        End If

                    End If
                End If

            End If

        ElseIf Me.ItemModel.WasDeleted Then

            ' Access SubjectLK Record
            Dim lLKViewModel As LKSubjectViewModel = Nothing

            ' Removal runs before the delete sync call. When the filtered list becomes empty the
            ' current entry is cleared; otherwise the selection is reset with -1.
            If LKSubjectViewModelCollection IsNot Nothing Then

                lLKViewModel = LKSubjectViewModelCollection.VMLK.Where((Function(x) x.ID = Me.Subject)).FirstOrDefault()

                Dim lLKModel
                If lLKViewModel IsNot Nothing Then
                    lLKModel = lLKViewModel.LKSubjectModel
                End If

                LKSubjectViewModelCollection.VMLK.Remove(lLKViewModel)

                If LKSubjectViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKSubjectViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKSubjectViewModelCollection.SetSelectedAsync(-1)
                End If

            End If

            '  Updating Change on LK Collection (if exists)
            Await SubjectProxy.DeleteSubjectToSyncAsync(True, Subject)

        End If

        Return

    End Function
    ''' <summary>
    ''' This variant only sends the sync calls and leaves every lookup list alone, for callers that
    ''' have no list to patch.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(SubjectProxy As SubjectProxy) As Task

        If Me.ItemModel.WasAddedOrModified Then

            ' Updating Change on LK Collection (if exists)
            Dim lSubject As New SubjectModel With {.Subject = Me.Subject, .SubjectDsc = Me.SubjectDsc, .ResourceGroup = Me.ResourceGroup}
            lSubject.Archive = Me.Archive

            Await SubjectProxy.UpdateSubjectToSyncAsync(True, lSubject)

        ElseIf Me.ItemModel.WasDeleted Then

            '  Updating Change on LK Collection (if exists)
            Await SubjectProxy.DeleteSubjectToSyncAsync(True, Subject)

        End If

        Return

    End Function
    ''' <summary>
    ''' The flag is set before anything is awaited, so a second call arriving while the first is
    ''' still running returns True without loading again. GetItemAsync starts a load without
    ''' awaiting it, and GetLookupItemAsync awaits one.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If MyBase.LookupsLoaded = False Then
            MyBase.LookupsLoaded = True

            Using LanguageProxy As New LanguageProxy(UseMaster, False)

                Dim LanguageReplyContext As ServerLKModelListReplyContext(Of LKLanguageModel) = Await LanguageProxy.LanguageLookupAsync("").ConfigureAwait(False)
                Dim LanguageViewModelList As New List(Of LKLanguageViewModel)

                If LanguageReplyContext.Success Then
                    For Each zendevioLanguage As LKLanguageModel In LanguageReplyContext.ModelList
                        LanguageViewModelList.Add(New LKLanguageViewModel With {.LKLanguageModel = zendevioLanguage})
                    Next

                    Me.LanguageLK = LanguageViewModelList
                Else
                    ' A failed reply leaves an empty list rather than Nothing, so the Available
                    ' lists stop returning Nothing once a load has run.
                    Me.LanguageLK = New List(Of LKLanguageViewModel)
                End If

                Me.RaisePropertyChanged(NameOf(AvailableLanguageLK))

            End Using

            Using ResourceGroupProxy As New ResourceGroupProxy(UseMaster, False)

                Dim ResourceGroupReplyContext As ServerLKModelListReplyContext(Of LKResourceGroupModel) = Await ResourceGroupProxy.ResourceGroupLookupAsync("").ConfigureAwait(False)
                Dim ResourceGroupViewModelList As New List(Of LKResourceGroupViewModel)

                If ResourceGroupReplyContext.Success Then
                    For Each ResourceGroup As LKResourceGroupModel In ResourceGroupReplyContext.ModelList
                        ResourceGroupViewModelList.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = ResourceGroup})
                    Next

                    Me.ResourceGroupLK = ResourceGroupViewModelList
                Else
                    Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)

                End If

                Me.RaisePropertyChanged(NameOf(AvailableResourceGroupLK))

                ' Announces a property name given as a literal, so bindings to that name refresh
                ' once the groups are available.
                Me.RaisePropertyChanged("ResourceGroup_DisplayName")

            End Using

            ' The completion hook runs after both lists are assigned. The method reports True even
            ' when either lookup failed.
            Await LoadLookupsCompletedAsync()

        End If

        Return True

    End Function

End Class
