Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Imports Tortenix.Xperios.DataProxy

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

#Region "PupilActivity"

#Region "VAT Details"

#Region "VATRate"

    ''' <summary>
    ''' Reads come from the loaded item model first, then from the lookup view model, so a
    ''' delegate known only through its lookup still shows a rate. With neither present the rate
    ''' is 0.
    ''' </summary>
    Public Overrides Property VATRate As Single
        Get
            ' Design mode returns a fixed 1 so the designer has a value to show without any
            ' model loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return CType(1, Single)
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.VATRate
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Single)("VATRate")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Single)
            ' Writes go only to the item model. With no item model the assignment is dropped,
            ' even when the getter is reading a value from the lookup view model.
            If Not ItemModel Is Nothing Then

                ' Captured before ChangePropertyValue so that PropertyModified receives the
                ' value as it was before this edit.
                Dim oldvalue = ItemModel.VATRate
                Dim bValueChanged As Boolean
                bValueChanged = ChangePropertyValue(ItemModel.VATRate, value, "VATRate")

                If bValueChanged Then
                    ' The formatted variant is raised as well so that bindings to the
                    ' formatted text refresh along with the raw value.
                    RaisePropertyChanged("VATRate")
                    RaisePropertyChanged("VATRate_Formatted")
                End If

                ' These steps run whether or not the value changed. Assigning the same rate
                ' still marks the item, this view model and, when attached, the parent
                ' collection as modified.
                ItemModel.MarkAsModified()
                ' Only an attached view model is added to the collection's VmList in the
                ' constructor, so only an attached one flags the collection.
                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified(Of Single)("VATRate", oldvalue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label takes priority. When UserGetLabelDsc returns False, the translated
    ''' string for the key is used instead.
    ''' </summary>
    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("VATRate", ls) = False Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return ls
        End Get
    End Property

    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim ls As String = UserDefinedToolTip("VATRate")
            ' In Visual Basic a Nothing string also equals "", so a missing tooltip and an
            ' empty one both fall back to the translated text.
            If ls = "" Then
                Return XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            Else
                Return ls
            End If
        End Get
    End Property

#End Region

#Region "VATValue"

    ''' <summary>
    ''' Uses the same lookup order and design-mode value as VATRate, typed as Decimal.
    ''' </summary>
    Public Overrides Property VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(1, Decimal)
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.VATValue
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("VATValue")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)
            ' Follows the same write rules as VATRate. The value is dropped without an item
            ' model, and the modified flags are set even when the value is unchanged.
            If Not ItemModel Is Nothing Then

                Dim oldvalue = ItemModel.VATValue
                Dim bValueChanged As Boolean
                bValueChanged = ChangePropertyValue(ItemModel.VATValue, value, "VATValue")

                If bValueChanged Then
                    RaisePropertyChanged("VATValue")
                    ' Keeps the formatted display in step with the raw value, as for VATRate.
                    RaisePropertyChanged("VATValue_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified(Of Decimal)("VATValue", oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("VATValue", ls) = False Then
                Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return ls
        End Get
    End Property

    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            Dim ls As String = UserDefinedToolTip("VATValue")
            If ls = "" Then
                Return XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")
            Else
                Return ls
            End If
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "LKEventDelegateViewModel"

    ''' <summary>
    ''' Gives a typed view of the shared LKViewModel. CType yields Nothing when LKViewModel is
    ''' Nothing and throws InvalidCastException when it holds another lookup type.
    ''' </summary>
    Public ReadOnly Property LKEventDelegateViewModel As LKEventDelegateViewModel
        Get
            Return CType(LKViewModel, LKEventDelegateViewModel)
        End Get
    End Property

#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' ParentViewModel is taken from the collection, so a view model built without a collection
    ''' has none. All fields are set before InitialiseViewModel runs, so it sees them.
    ''' </summary>
    Public Sub New(ParentCollection As EventDelegateViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)

        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Only attached view models join the collection's VmList. EnsureItemLoadedAsync never
        ' reuses a cached reply for a detached one.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        'Set the item type
        Me.ItemTypeDsc = "EventDelegates"

        'Prepare viewmodel
        InitialiseViewModel()

    End Sub

#End Region

#Region "Base Functions"

#Region "EnsureItemLoadedAsync"

    ''' <summary>
    ''' Returns the cached reply only when attached, out of NullState, and the last fetch had no
    ''' error. Every other case fetches again, so a failed load is retried on the next call.
    ''' </summary>
    Public Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If (Attached And Not Me.ViewMode = ViewModeEnum.NullState) AndAlso Not m_GetItemReplyContext Is Nothing AndAlso m_GetItemReplyContext.HasError = False Then
            Return Task.FromResult(m_GetItemReplyContext)
        Else
            Return GetItemAsync()
        End If

    End Function

#End Region

#Region "GetObjectAsync"

    ''' <summary>
    ''' Reloads the item by the ID of the current model. ItemModelBase must be an
    ''' EventDelegateModel or the cast throws.
    ''' </summary>
    Public Overrides Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Return GetEventDelegateModelAsync(CType(ItemModelBase, EventDelegateModel).ID, IncludeDependantsMask)

    End Function

    Public Overrides Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Return GetEventDelegateModelAsync(ID, IncludeDependantsMask)

    End Function

#End Region

#Region "GetLinkedTablesAsync"


    ''' <summary>
    ''' The lookup load is started but not awaited. The returned task completes on the
    ''' linked-table load alone, and lookups may still be loading when it does.
    ''' </summary>
    Protected Friend Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        LoadLookupsAsync()
        Return LoadLinkedTablesAsync()

    End Function

#End Region

#Region "LoadLinkedTablesAsync"

    Protected Overrides Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return GetEventDelegateLinkedTablesAsync()

    End Function

#End Region

#Region "SaveDataAsync"

    Public Overrides Function SaveDataAsync() As Task(Of ServerReplyContext)
        Return UpdateEventDelegateAsync()
    End Function

#End Region

#Region "UpdateLKDataAsync"

    ''' <summary>
    ''' _GetLKModelAttributes runs synchronously here. The returned task is already complete and
    ''' only wraps its result.
    ''' </summary>
    Public Function UpdateLKDataAsync(EventDelegateProxy As EventDelegateProxy) As Task

        Dim result = _GetLKModelAttributes(EventDelegateProxy)
        Return Task.FromResult(result)

    End Function

#End Region

#Region "InitLookupViewModel"

    ''' <summary>
    ''' Replaces any existing LKViewModel with a fresh one over an empty lookup model. Values
    ''' previously read through LKEventDelegateViewModel are no longer available after this.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        Dim vm As New ViewModels.LKEventDelegateViewModel()
        vm.LKEventDelegateModel = New Models.LKEventDelegateModel()
        LKViewModel = vm

    End Sub

#End Region

#Region "LoadLookupsAsync"

    Public Overrides Function LoadLookupsAsync() As Task(Of Boolean)
        Return _LoadLookups()
    End Function

#End Region

#End Region

#Region "Custom Code"

#Region "Bursary1"

#Region "Bursary1_BursaryDsc"

    ''' <summary>
    ''' Returns Nothing when the bursary lookup is not loaded. Design mode shows placeholder
    ''' text instead.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)> _
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(BursaryDsc Value)"
            Else
                Return Bursary1_BursaryLK?.BursaryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim ls As String = ""
            ' Both bursary descriptions share the translation key BursaryDsc, so only a
            ' user-defined label tells them apart on screen.
            If UserGetLabelDsc("Bursary1_BursaryDsc", ls) = False Then
                Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from user code override everything. When user code leaves visibility
    ''' unspecified, Details mode hides the field if the description is empty, including Nothing
    ''' when no lookup is loaded, and other modes always show it. Any other result hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Bursary1_BursaryDsc = "" Then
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

#End Region

#Region "Bursary1_Archive"

    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim ls As String = ""
            ' Both archive fields share the translation key Archive, so only a user-defined
            ' label tells them apart.
            If UserGetLabelDsc("Bursary1_Archive", ls) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' Unlike the description, the archive field has no empty-value check. When user code
    ''' leaves visibility unspecified, it is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_Archive")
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

#End Region

#End Region

#Region "Bursary2"

#Region "Bursary2_BursaryDsc"

    ''' <summary>
    ''' Mirrors Bursary1_BursaryDsc, reading through the second bursary lookup, and returns
    ''' Nothing when that lookup is not loaded.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)> _
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(BursaryDsc Value)"
            Else
                Return Bursary2_BursaryLK?.BursaryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Bursary2_BursaryDsc", ls) = False Then
                Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rules as Bursary1_BursaryDsc_Visible. An empty or unloaded second
    ''' bursary is hidden in Details mode.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Bursary2_BursaryDsc = "" Then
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

#End Region

#Region "Bursary2_Archive"

    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Bursary2_Archive", ls) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rules as Bursary1_Archive_Visible: shown in every mode unless user code
    ''' says otherwise.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_Archive")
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

#End Region

#End Region

#Region "Booker"

    ''' <summary>
    ''' The Booker_ properties below all read through Booker_ContactLK and return Nothing while
    ''' it is unset. Await this before relying on their values.
    ''' </summary>
    Public Async Function EnsureBooker_ContactLKLoadedAsync() As Task
        Await LoadContactLKAsync(False)
    End Function

#Region "Booker_ContactName"

    ''' <summary>
    ''' Returns Nothing when the contact lookup is unset, which the visibility rule treats as
    ''' empty.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)> _
    Public ReadOnly Property Booker_ContactName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ContactName Value)"
            Else
                Return Booker_ContactLK?.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Booker_ContactName", ls) = False Then
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' Follows the same visibility rules as the bursary descriptions. An empty or unloaded name
    ''' is hidden in Details mode, and other modes show it.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Booker_ContactName = "" Then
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

#End Region

#Region "Booker_Individual"


    <VSEditor("tblContact", "Individual")> _
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return Booker_ContactLK?.Individual
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Booker_Individual", ls) = False Then
                Return XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' Individual is a Boolean with no empty state. When user code leaves visibility
    ''' unspecified, it is shown in every mode.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Individual")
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

#End Region

#Region "Booker_Title"

    <VSEditor("tblContact", "Title", MaxLength:=10)> _
    Public ReadOnly Property Booker_Title As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Title Value)"
            Else
                Return Booker_ContactLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Booker_Title", ls) = False Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' In Details mode an empty or unloaded title is hidden. Otherwise the usual Hide and Show
    ''' overrides apply.
    ''' </summary>
    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Booker_Title = "" Then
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

#End Region

#Region "Booker_FirstName"

    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            Else
                Return Booker_ContactLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Booker_FirstName", ls) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' In Details mode an empty or unloaded first name is hidden. Other modes show it unless
    ''' user code hides it.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Booker_FirstName = "" Then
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

#End Region

#Region "Booker_MiddleName"

    <VSEditor("tblContact", "MiddleName", MaxLength:=30)> _
    Public ReadOnly Property Booker_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(MiddleName Value)"
            Else
                Return Booker_ContactLK?.MiddleName
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_MiddleName_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Booker_MiddleName", ls) = False Then
                Return XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' A middle name is often blank, so in Details mode this field is hidden for many contacts
    ''' when user code leaves visibility unspecified.
    ''' </summary>
    Public ReadOnly Property Booker_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Booker_MiddleName = "" Then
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

#End Region

#Region "Booker_LastName"

    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
    Public ReadOnly Property Booker_LastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            Else
                Return Booker_ContactLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Booker_LastName", ls) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' In Details mode an empty or unloaded last name is hidden. Other modes show it unless
    ''' user code hides it.
    ''' </summary>
    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Booker_LastName = "" Then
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

#End Region

#Region "Booker_KnownAs"

    <VSEditor("tblContact", "KnownAs", MaxLength:=100)> _
    Public ReadOnly Property Booker_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(KnownAs Value)"
            Else
                Return Booker_ContactLK?.KnownAs
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_KnownAs_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Booker_KnownAs", ls) = False Then
                Return XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' In Details mode an empty or unloaded known-as name is hidden, following the same rule as
    ''' the other contact text fields.
    ''' </summary>
    Public ReadOnly Property Booker_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Booker_KnownAs = "" Then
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

#End Region

#Region "Booker_Email"

    <VSEditor("tblContact", "Email", MaxLength:=100)> _
    Public ReadOnly Property Booker_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Email Value)"
            Else
                Return Booker_ContactLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Booker_Email", ls) = False Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' The personal email is hidden in Details mode when empty or unloaded. It is independent
    ''' of the work email rule below.
    ''' </summary>
    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Booker_Email = "" Then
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

#End Region

#Region "Booker_WorkEmail"

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> _
    Public ReadOnly Property Booker_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(WorkEmail Value)"
            Else
                Return Booker_ContactLK?.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_WorkEmail_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Booker_WorkEmail", ls) = False Then
                Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' The work email is hidden in Details mode when empty or unloaded, regardless of whether
    ''' the personal email is shown.
    ''' </summary>
    Public ReadOnly Property Booker_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Booker_WorkEmail = "" Then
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

#End Region

#Region "Booker_WebSiteURL"

    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)> _
    Public ReadOnly Property Booker_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(WebSiteURL Value)"
            Else
                Return Booker_ContactLK?.WebSiteURL
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_WebSiteURL_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Booker_WebSiteURL", ls) = False Then
                Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' The web site URL is hidden in Details mode when empty or unloaded. Other modes show it
    ''' unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Booker_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Booker_WebSiteURL = "" Then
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

#End Region

#Region "Booker_LandLine1"

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> _
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LandLine1 Value)"
            Else
                Return Booker_ContactLK?.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("Booker_LandLine1", ls) = False Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return ls
        End Get
    End Property

    ''' <summary>
    ''' The first land line is hidden in Details mode when empty or unloaded. Other modes show
    ''' it unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Details
                            If Booker_LandLine1 = "" Then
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

#End Region

#Region "Booker_LandLine2"

    ''' <summary>
    ''' Reads through the same contact lookup as the other Booker_ fields and returns Nothing
    ''' while it is unset.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)> _
    Public ReadOnly Property Booker_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LandLine2 Value)"
            Else
                Return Booker_ContactLK?.LandLine2
            End If
        End Get
    End Property

#End Region

#End Region

#End Region

End Class
