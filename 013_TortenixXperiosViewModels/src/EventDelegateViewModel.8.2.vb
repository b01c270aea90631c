#If netmaui = True Then
Imports System.Net.Http.Json
Imports System
Imports System.Threading.Tasks
#Else
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.ComponentModel
#End If
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim PropertyDsc As String = ""
            If Not UserGetLabelDsc("VATRate", PropertyDsc) Then PropertyDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Return PropertyDsc
        End Get
    End Property

    ''' <summary>
    ''' A user-defined visibility rule overrides the default. Hidden returns False, and ReadOnly
    ''' still returns True because the field stays on screen. Only the Default rule depends on
    ''' the view mode, and any other value hides the field.
    ''' </summary>
    Public Overrides ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In view mode a zero rate is hidden so empty values are not
                            ' shown, while edit modes always show the field so it can be
                            ' filled in.
                            If VATRate = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim PropertyDsc As String = UserDefinedToolTip("VATRate")
            ' In Visual Basic, Nothing = "" is True, so this turns a Nothing tooltip into an
            ' empty string.
            If PropertyDsc = "" Then PropertyDsc = ""
            Return PropertyDsc
        End Get
    End Property

    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim PropertyDsc As String = ""
            ' The currency format follows the current culture; for example, 12.5 becomes
            ' "£12.50" under en-GB and "$12.50" under en-US.
            If Not UserGetFormattedValue("VATValue", PropertyDsc) Then PropertyDsc = String.Format("{0:c}", VATValue)
            Return PropertyDsc
        End Get
    End Property

    Public Overrides Property VATValue As Decimal
        Get
            ' In design mode a fixed 1 is returned so designers show a non-zero, visible
            ' value.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1D
            If ItemModel IsNot Nothing Then
                Return ItemModel.VATValue
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("VATValue")
            Else
                ' Nothing for a Decimal is 0D, so an unloaded record reads as zero, and in
                ' view mode VATValue_Visible then hides the field.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' Without a loaded ItemModel the assignment is dropped, because the lookup view
            ' model used by the getter is never written.
            If ItemModel IsNot Nothing Then
                ' The old value is read before the change call, so PropertyModified receives
                ' the value from before the edit.
                Dim OldValue As Decimal = ItemModel.VATValue
                If ChangePropertyValue(Of Decimal)(ItemModel.VATValue, value, "VATValue") Then
                    RaisePropertyChanged("VATValue")
                    RaisePropertyChanged("VATValue_Formatted")
                End If
                ' These run even when ChangePropertyValue reports no change, so assigning an
                ' equal value still marks the model, the collection (when attached) and this
                ' view model as modified, and still calls PropertyModified.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VATValue", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            Dim PropertyDsc As String = ""
            If Not UserGetLabelDsc("VATValue", PropertyDsc) Then PropertyDsc = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return PropertyDsc
        End Get
    End Property

    Public Overrides ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If VATValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            Dim PropertyDsc As String = UserDefinedToolTip("VATValue")
            If PropertyDsc = "" Then PropertyDsc = ""
            Return PropertyDsc
        End Get
    End Property

#End Region

    Public ReadOnly Property LKEventDelegateViewModel As LKEventDelegateViewModel
        Get
            ' The base lookup view model is narrowed to LKEventDelegateViewModel here. A
            ' lookup view model of any other type throws InvalidCastException when this is
            ' read.
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' All state is assigned before the attach and before InitialiseViewModel, so both see the
    ''' item model, lookup and attach flag.
    ''' </summary>
    Sub New(ParentCollection As EventDelegateViewModelList, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching registers this item in the parent collection's list. Later edits then flag
        ' that collection as modified.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "EventDelegates"
        InitialiseViewModel()
    End Sub

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.EnsureItemLoadedAsync(Of EventDelegateModel)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await MyBase.GetItemAsync(Of EventDelegateModel)(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await MyBase.GetItemAsync(Of EventDelegateModel)(ID, IncludeDependantsMask)
    End Function

    Protected Friend Overloads Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' The await lets this compile as an Async function. LoadLinkedTables runs
        ' synchronously and its reply is returned in a completed task.
        Await Task.CompletedTask
        Return MyBase.LoadLinkedTables
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Await Task.CompletedTask
        Return MyBase.LoadLinkedTables
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.SaveDataAsync(Of EventDelegateModel)
    End Function

    Public Async Function UpdateLKDataAsync(EventDelegateProxy As EventDelegateProxy) As Task
    End Function

#Region "Lookups Loading"

    Protected Overrides Sub InitLookupViewModel()
        ' The lookup view model starts with an empty lookup model. The base class fills it
        ' when lookups load.
        Dim LKViewModel = New LKEventDelegateViewModel With {.LKEventDelegateModel = New LKEventDelegateModel}
        MyBase.LKViewModel = LKViewModel
    End Sub

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' No lookups beyond those of the base class are loaded for this item.
        Dim PerformedALookUp As Boolean = Await MyBase.LoadLookupsAsync()

        Return PerformedALookUp
    End Function

#End Region

#Region "Lookup Handlers"
#Region "Lookup Handlers: Bursary"

    Private m_Bursary1_BursaryLK As LKBursaryViewModel

    Public Property Bursary1_BursaryLK As LKBursaryViewModel
        Get
            If Bursary1.HasValue Then
                ' When this list belongs to a BursaryViewModel, that parent's own lookup is
                ' returned without comparing IDs or touching the cache. GetType Is matches the
                ' exact type only, so a subclass of BursaryViewModel takes the search path
                ' below.
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection?.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
                Else
                    ' With no lookup list to search, the result is Nothing even if an entry is
                    ' cached.
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then Return Nothing
                    If ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then Return Nothing
                    ' The cached entry is reused while its ID still equals Bursary1. A changed
                    ' Bursary1 triggers a linear scan that keeps the first matching ID.
                    If m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then
                        If ParentCollection IsNot Nothing Then
                            ' The parent collection's list is searched when there is one, so
                            ' all items in a list share one bursary lookup. BursaryLK on this
                            ' view model is used only for a detached item.
                            For Each LKItem In ParentCollection.BursaryLK
                                If LKItem.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = LKItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each LKItem In BursaryLK
                                If LKItem.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = LKItem
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Bursary1_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' Assigning Nothing only clears the cache. Bursary1 keeps its value, and the next
            ' read searches the lookup again.
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing Then
                ' While Bursary1 is Nothing, Bursary1 <> ID evaluates to Nothing. The Is
                ' Nothing test makes that first assignment count as a change. The
                ' non-short-circuit Or is safe because both sides can be evaluated.
                If Bursary1 <> m_Bursary1_BursaryLK.ID Or Bursary1 Is Nothing Then
                    Bursary1 = m_Bursary1_BursaryLK.ID
                    ' An attached item marks only its parent collection as modified, while a
                    ' detached item marks itself. VATValue's setter flags both.
                    If Attached Then ParentCollection.Modified = True Else Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            ' Design mode returns placeholder text so the layout can be previewed without
            ' data.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim Item = Bursary1_BursaryLK
            If Item Is Nothing Then Return Nothing
            Return Item.DisplayName
        End Get
    End Property

    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            Dim Item = Bursary1_BursaryLK
            If Item Is Nothing Then Return Nothing
            Return Item.BursaryDsc
        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim PropertyDsc As String = ""
            If Not UserGetLabelDsc("Bursary1_BursaryDsc", PropertyDsc) Then PropertyDsc = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            Return PropertyDsc
        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' A bursary that is unset or not found in the lookup yields
                            ' Nothing, which also equals "", so it is hidden in view mode.
                            If Bursary1_BursaryDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim Item = Bursary1_BursaryLK
            ' False is returned when no bursary lookup entry is found, so an unmatched bursary
            ' reads as not archived.
            If Item Is Nothing Then Return False
            Return Item.Archive
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim PropertyDsc As String = ""
            If Not UserGetLabelDsc("Bursary1_Archive", PropertyDsc) Then PropertyDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return PropertyDsc
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' Archive is a flag, so in default mode it is shown whatever its
                        ' value, including False.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Private m_Bursary2_BursaryLK As LKBursaryViewModel

    ''' <summary>
    ''' This follows the same rules as Bursary1_BursaryLK, keyed by Bursary2.
    ''' </summary>
    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            If Bursary2.HasValue Then
                ' Under a BursaryViewModel parent, Bursary1 and Bursary2 both resolve to the
                ' same parent lookup.
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection?.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
                Else
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then Return Nothing
                    If ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then Return Nothing
                    If m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Bursary2 Then
                        If ParentCollection IsNot Nothing Then
                            For Each LKItem In ParentCollection.BursaryLK
                                If LKItem.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = LKItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each LKItem In BursaryLK
                                If LKItem.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = LKItem
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Bursary2_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing Then
                If Bursary2 <> m_Bursary2_BursaryLK.ID Or Bursary2 Is Nothing Then
                    Bursary2 = m_Bursary2_BursaryLK.ID
                    If Attached Then ParentCollection.Modified = True Else Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim Item = Bursary2_BursaryLK
            If Item Is Nothing Then Return Nothing
            Return Item.DisplayName
        End Get
    End Property

    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            Dim Item = Bursary2_BursaryLK
            If Item Is Nothing Then Return Nothing
            Return Item.BursaryDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim PropertyDsc As String = ""
            If Not UserGetLabelDsc("Bursary2_BursaryDsc", PropertyDsc) Then PropertyDsc = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            Return PropertyDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Bursary2_BursaryDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim Item = Bursary2_BursaryLK
            If Item Is Nothing Then Return False
            Return Item.Archive
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim PropertyDsc As String = ""
            If Not UserGetLabelDsc("Bursary2_Archive", PropertyDsc) Then PropertyDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return PropertyDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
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

#Region "Lookup Handlers: Contact"

    Public Async Function EnsureBooker_ContactLKLoadedAsync() As Task
        Await MyBase.EnsureLookupLoadedAsync("Booker")
    End Function

    Private m_Booker_ContactLK As LKContactViewModel

    Public Property Booker_ContactLK As LKContactViewModel
        Get
            If Booker.HasValue Then
                If m_Booker_ContactLK Is Nothing OrElse m_Booker_ContactLK.ID <> Booker Then
                    ' The getter never waits for the contact. When the cached contact is
                    ' missing or belongs to another ID, it starts a load on the thread pool
                    ' without awaiting it and returns the current field at once, which may be
                    ' Nothing or the previous contact. Every such read starts another load
                    ' until the field matches Booker.
                    Task.Run(Async Function() Await EnsureBooker_ContactLKLoadedAsync())
                End If
            Else
                ' A cleared Booker also drops the cached contact, so a later Booker value
                ' forces a fresh load instead of reusing the old one.
                m_Booker_ContactLK = Nothing
            End If
            Return m_Booker_ContactLK
        End Get
        Set(value As LKContactViewModel)
            m_Booker_ContactLK = value
            If m_Booker_ContactLK IsNot Nothing Then
                If Booker <> m_Booker_ContactLK.ID Or Booker Is Nothing Then
                    Booker = m_Booker_ContactLK.ID
                    If Attached Then ParentCollection.Modified = True Else Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Booker_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim Item = Booker_ContactLK
            If Item Is Nothing Then Return Nothing
            Return Item.DisplayName
        End Get
    End Property

    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Dim Item = Booker_ContactLK
            If Item Is Nothing Then Return Nothing
            Return Item.ContactName
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim PropertyDsc As String = ""
            If Not UserGetLabelDsc("Booker_ContactName", PropertyDsc) Then PropertyDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return PropertyDsc
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' While the contact is still loading, ContactName is Nothing, so
                            ' the field is hidden in view mode until the load completes.
                            If Booker_ContactName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim Item = Booker_ContactLK
            ' False is returned until the contact lookup is loaded.
            If Item Is Nothing Then Return False
            Return Item.Individual
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim PropertyDsc As String = ""
            If Not UserGetLabelDsc("Booker_Individual", PropertyDsc) Then PropertyDsc = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return PropertyDsc
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Dim Item = Booker_ContactLK
            If Item Is Nothing Then Return Nothing
            Return Item.Title
        End Get
    End Property

#End Region 'Contact

#End Region 'Lookup Handlers

End Class
