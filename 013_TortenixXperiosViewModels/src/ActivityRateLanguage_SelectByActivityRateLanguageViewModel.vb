' Wraps the rows from the ActivityRateLanguageProxy select-by-rate-and-language call in bindable
' view models. GetItemsAsync fetches the server reply and hands it to LoadListAsync. LoadListAsync
' clears the list on success, wraps each returned model in an attached item, awaits that item's
' data load, and then makes the first record current. Each item exposes four model fields, each
' with label, visibility and tooltip companions that check user-defined overrides first. Every
' setter writes through to ItemModel and flags the model, the item and, when attached, the parent
' collection as modified. Option Strict Off permits implicit narrowing conversions and late
' binding throughout the file.
Option Strict Off
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class ActivityRateLanguage_SelectByActivityRateLanguageViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityRateLanguage_SelectByActivityRateLanguageViewModel)

    ''' <summary>
    ''' Parameterless form leaves all parent references unset; the design-mode item property uses it
    ''' to get an owner without any real container.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' For a top-level list that only has a container: both parent view model references are
    ''' cleared, and the list is marked as not being a dependency of another view model.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        ' InitialiseViewModel runs last so the base initialisation sees the parent references
        ' assigned above.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted, it falls back to ParentUpdateableViewModel, so both
    ''' references point at the same owner unless a separate parent is given.
    ''' </summary>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' The item constructor appends the new item to VmList because Attach is True, so the returned
    ''' instance is already in the list. The With initializer assigns ItemModel only after the
    ''' constructor, including its InitialiseViewModel call, has finished.
    ''' </summary>
    Public Function Add(ByVal ActivityRateLanguage_SelectByActivityRateLanguageModel As ActivityRateLanguage_SelectByActivityRateLanguageModel) As ActivityRateLanguage_SelectByActivityRateLanguageViewModel

        Add = New ActivityRateLanguage_SelectByActivityRateLanguageViewModel(Me, True) With {.ItemModel = ActivityRateLanguage_SelectByActivityRateLanguageModel}

    End Function

    ''' <summary>
    ''' Calls the proxy with this list's UseMaster setting and a fixed False second argument, loads
    ''' the reply into VmList, and returns the same reply. The caller can then still check Success
    ''' or other reply details.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal ActivityRate As Guid, ByVal LanguageID As Guid) As Task(Of Core.ServerModelListReplyContext(Of ActivityRateLanguage_SelectByActivityRateLanguageModel))

        Dim ServerReply = Await New Tortenix.Xperios.DataProxy.ActivityRateLanguageProxy(Me.UseMaster, False).SelectByActivityRateLanguageAsync(ActivityRate, LanguageID)

        ' The list is fully rebuilt and the current record reset before the reply is handed back,
        ' so callers awaiting this method see the refreshed list.
        Await Me.LoadListAsync(ServerReply)

        Return ServerReply


    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of ActivityRateLanguage_SelectByActivityRateLanguageModel)) As Task
        With Me.VmList

            ' The list is cleared only when the server reports success; otherwise existing items
            ' stay in place and the loop below adds to them.
            If ServerReply.Success Then
                Me.VmList.Clear()
            End If

            For Each ActivityRateLanguage_SelectByActivityRateLanguageModel As ActivityRateLanguage_SelectByActivityRateLanguageModel In ServerReply.ModelList
                ' Each item attaches itself to VmList in its constructor, so no explicit Add is
                ' needed here. Data loads are awaited one item at a time, in server order.
                Await New ActivityRateLanguage_SelectByActivityRateLanguageViewModel(Me, True) With {.ItemModel = ActivityRateLanguage_SelectByActivityRateLanguageModel}.InitialiseDataloadAsync()
            Next

            ' One change notification is raised after the whole batch, instead of one per added
            ' item.
            RaisePropertyChanged("vmList")

        End With

        ' Runs after the loop so the current record is set against the complete list, positioned
        ' on its first entry.
        RefreshCollectionList(SetCurrentRecordEnum.SetCurrentRecordToFirstInCollectionList)

    End Function

End Class

Public Class ActivityRateLanguage_SelectByActivityRateLanguageViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Returns the list this item was attached to; it is Nothing for an item built in design mode,
    ''' because the constructor skips assigning ParentListCollection.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ActivityRateLanguage_SelectByActivityRateLanguageViewModelCollection
        Get
            ParentCollection = Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase, so the base class and this class share one stored model.
    ''' </summary>
    Public Overloads Property ItemModel As ActivityRateLanguage_SelectByActivityRateLanguageModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As ActivityRateLanguage_SelectByActivityRateLanguageModel)
            Me.ItemModelBase = value
        End Set
    End Property


    <VSEditor("tblActivityRate", "ActivityRate")>
    Public Property ActivityRate As Guid
        Get
            ' In design mode the getter returns a fixed parsed value without touching ItemModel,
            ' so the designer can render with no data loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                ' Nothing for a non-nullable Guid yields the default Guid, not a null.
                Return Nothing
            Else
                Return Me.ItemModel.ActivityRate
            End If
        End Get
        Set(ByVal value As Guid)
            If Not Me.ItemModel Is Nothing Then
                ' The old value is captured before the change so that PropertyModified below
                ' receives the prior value.
                Dim vOldValue As Guid = Me.ItemModel.ActivityRate
                ' PropertyChanged is raised only when ChangePropertyValue returns True. The
                ' modified flags and PropertyModified below still run on every set, even when the
                ' value is unchanged.
                If ChangePropertyValue(Me.ItemModel.ActivityRate, value, "ActivityRate") Then RaisePropertyChanged("ActivityRate")
                Me.ItemModel.MarkAsModified()
                ' Only an attached item propagates the modified flag to its parent collection.
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ActivityRate", vOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityRate_Label As String
        Get
            ActivityRate_Label = ""
            ' A user-defined label wins; when UserGetLabelDsc returns False, the label comes from
            ' the language string lookup with the given English default.
            If UserGetLabelDsc("ActivityRate", ActivityRate_Label) = False Then
                ActivityRate_Label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            ' Visibility checks the user-code setting first: IsHidden and IsVisible are final,
            ' IsAuto falls through to view-mode rules, and any other value hides the field.
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAuto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.TabularView Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            ' Uses the user-defined tooltip for this field.
            ActivityRate_ToolTip = Me.UserDefinedToolTip("ActivityRate")
            If ActivityRate_ToolTip = "" Then ActivityRate_ToolTip = ""
        End Get
    End Property


    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public Property ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                Return Me.ItemModel.ActivityRateDsc
            End If
        End Get
        Set(ByVal value As String)
            ' The setter returns before touching the model when given Nothing, so a binding can
            ' never clear the description this way.
            If value Is Nothing Then Exit Property ' This is causing an error, I presume bound to UI, so suppressing erronious calls
            If Not Me.ItemModel Is Nothing Then
                Dim vOldValue As String = Me.ItemModel.ActivityRateDsc
                If ChangePropertyValue(Me.ItemModel.ActivityRateDsc, value, "ActivityRateDsc") Then RaisePropertyChanged("ActivityRateDsc")
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ActivityRateDsc", vOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityRateDsc_Label As String
        Get
            ActivityRateDsc_Label = ""
            If UserGetLabelDsc("ActivityRateDsc", ActivityRateDsc_Label) = False Then
                ActivityRateDsc_Label = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAuto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.TabularView Then
                        ' In VB, Nothing compares equal to an empty string. In tabular view, an
                        ' item whose description is either Nothing or "" therefore hides this
                        ' field, and any non-empty text shows it.
                        If ActivityRateDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRateDsc_ToolTip As String
        Get
            ActivityRateDsc_ToolTip = Me.UserDefinedToolTip("ActivityRateDsc")
            If ActivityRateDsc_ToolTip = "" Then ActivityRateDsc_ToolTip = ""
        End Get
    End Property


    <VSEditor("", "ActivityRateLanguage")>
    Public Property ActivityRateLanguage As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                ' Both branches give the same result for a nullable Guid; when the model field is
                ' Nothing, the property reports HasValue False.
                If Me.ItemModel.ActivityRateLanguage Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.ActivityRateLanguage
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim vOldValue As Guid? = Me.ItemModel.ActivityRateLanguage
                ' This also raises the _Visible change, because in tabular auto mode that
                ' visibility depends on whether this value HasValue.
                If ChangePropertyValue(Me.ItemModel.ActivityRateLanguage, value, "ActivityRateLanguage") Then RaisePropertyChanged("ActivityRateLanguage") : RaisePropertyChanged("ActivityRateLanguage_Visible")
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("ActivityRateLanguage", vOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityRateLanguage_Label As String
        Get
            ActivityRateLanguage_Label = ""
            If UserGetLabelDsc("ActivityRateLanguage", ActivityRateLanguage_Label) = False Then
                ActivityRateLanguage_Label = XperiosLanguage.GetLanguageString("ActivityRateLanguage", "Activity Rate Language")
            End If
        End Get
    End Property
    ''' <summary>
    ''' The getter mirrors whether ActivityRateLanguage currently holds a value, giving a
    ''' checkbox-style binding.
    ''' </summary>
    Public Property ActivityRateLanguage_IsChecked As Boolean
        Get
            Return Me.ActivityRateLanguage.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim vOldValue As Boolean = Me.ActivityRateLanguage.HasValue
            If value = False Then
                Me.ActivityRateLanguage = Nothing
            Else
                Me.ActivityRateLanguage = Nothing
            End If
            RaisePropertyChanged("ActivityRateLanguage_IsChecked")

            RaisePropertyChanged("ActivityRateLanguage_Visible")
            PropertyModified("ActivityRateLanguage_IsChecked", vOldValue, True)
        End Set
    End Property
    Public ReadOnly Property ActivityRateLanguage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateLanguage")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAuto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.TabularView Then
                        ' In tabular view with auto visibility, the column shows only when the
                        ' item has a value; for example, a row whose ActivityRateLanguage is
                        ' Nothing hides it.
                        If Not Me.ActivityRateLanguage.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRateLanguage_ToolTip As String
        Get
            ActivityRateLanguage_ToolTip = Me.UserDefinedToolTip("ActivityRateLanguage")
            If ActivityRateLanguage_ToolTip = "" Then ActivityRateLanguage_ToolTip = ""
        End Get
    End Property


    <VSEditor("", "Language")>
    Public Property Language As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel Is Nothing Then
                Return Nothing
            Else
                If Me.ItemModel.Language Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.Language
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim vOldValue As Guid? = Me.ItemModel.Language
                ' As with ActivityRateLanguage, Language_Visible is re-raised, since its tabular
                ' auto rule reads Language.HasValue.
                If ChangePropertyValue(Me.ItemModel.Language, value, "Language") Then RaisePropertyChanged("Language") : RaisePropertyChanged("Language_Visible")
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Language", vOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Language_Label As String
        Get
            Language_Label = ""
            If UserGetLabelDsc("Language", Language_Label) = False Then
                Language_Label = XperiosLanguage.GetLanguageString("Language", "Language")
            End If
        End Get
    End Property
    ''' <summary>
    ''' The getter reports Language.HasValue so a checkbox can bind to whether a language is set.
    ''' </summary>
    Public Property Language_IsChecked As Boolean
        Get
            Return Me.Language.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim vOldValue As Boolean = Me.Language.HasValue
            If value = False Then
                Me.Language = Nothing
            Else
                Me.Language = Nothing
            End If
            RaisePropertyChanged("Language_IsChecked")

            RaisePropertyChanged("Language_Visible")
            PropertyModified("Language_IsChecked", vOldValue, True)
        End Set
    End Property
    Public ReadOnly Property Language_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Language")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAuto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.TabularView Then
                        ' Tabular view with auto visibility shows the column only when Language
                        ' has a value; other view modes always show it.
                        If Not Me.Language.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Language_ToolTip As String
        Get
            Language_ToolTip = Me.UserDefinedToolTip("Language")
            ' When no user-defined tooltip exists, this field falls back to a language string
            ' keyed "Language_ToolTip" with an empty default.
            If Language_ToolTip = "" Then Language_ToolTip = XperiosLanguage.GetLanguageString("Language_ToolTip", "")
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection and yields Nothing for an item with no collection, such
    ''' as one built in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing Else Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing Else Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' In design mode neither ParentListCollection nor Attached is set and the item is not added to
    ''' any list. ItemTypeDsc and InitialiseViewModel run in both modes.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ActivityRateLanguage_SelectByActivityRateLanguageViewModelCollection, ByVal Attach As Boolean)

        'Call the DesignMode fucntion to ensure the IsDesignMode value is populated
        If Bootstrapper.IsDesignMode Then

            ' Prevent execution of code that obtains Databases etc

        Else
            'REAL CODE

            Me.ParentListCollection = ParentCollection : Me.Attached = Attach
            ' Attaching here is what populates the collection's VmList; Add and LoadListAsync
            ' depend on this and never add the item themselves.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)

        End If

        Me.ItemTypeDsc = "ActivityRateLanguage_SelectByActivityRateLanguages"


        ' Runs after the parent link and ItemTypeDsc are set, but before any ItemModel is assigned
        ' by an object initializer.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Each read builds a fresh item over a new parameterless collection and an empty model, so
    ''' designers get a populated instance without any server call. Nothing is cached between reads.
    ''' </summary>
    Public Shared ReadOnly Property ActivityRateLanguage_SelectByActivityRateLanguageViewModel_DesignMode As ActivityRateLanguage_SelectByActivityRateLanguageViewModel
        Get
            ActivityRateLanguage_SelectByActivityRateLanguageViewModel_DesignMode = New ActivityRateLanguage_SelectByActivityRateLanguageViewModel(New ActivityRateLanguage_SelectByActivityRateLanguageViewModelCollection, True)
            Dim vActivityRateLanguage_SelectByActivityRateLanguageModel As New ActivityRateLanguage_SelectByActivityRateLanguageModel
            ' The model is assigned through ItemModelBase, the same storage the typed ItemModel
            ' property reads.
            ActivityRateLanguage_SelectByActivityRateLanguageViewModel_DesignMode.ItemModelBase = vActivityRateLanguage_SelectByActivityRateLanguageModel
        End Get
    End Property


End Class
