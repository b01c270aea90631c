' Wraps the rows of the contact dashboard action-type summary for data binding. A collection view
' model rebuilds its list from a model list and creates one item view model per row. Each item
' exposes the row's ActionCount, ActionType and ContactID, each with a label, a visibility flag
' and a tooltip. Items add themselves to the collection's VmList in their own constructor, so
' LoadListAsync only has to create them. Each item reads its parent view models through the owning
' collection rather than holding its own references.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
''' <summary>
''' Contact_SelectDashBoardSummaryByContact_ActionTypeViewModel Collection
''' </summary>
Public Class Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection
Inherits ListBaseViewModelCollection(Of Contact_SelectDashBoardSummaryByContact_ActionTypeViewModel)

#Region "Variables"
#End Region
#Region "Properties"

#End Region
#Region "Constructors"

    ''' <summary>
    '''     Implements the object instance constructor.
    ''' </summary>
    Public Sub New()
        'Setup default values

    End Sub

    ''' <summary>
    '''     Implements the object instance constructor.
    ''' </summary>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        'setting default values
        ParentUpdateableViewModel = Nothing
        ' This constructor is used when only a container is known, so no updateable parent is
        ' linked and the collection is marked as not a dependency view model.
        ParentViewModel = Nothing
        'Set defaults
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    '''     Implements the object instance constructor.
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel"></param>
    ''' <param name="ParentContainerViewModel"></param>
    ''' <param name="ParentViewModel"></param>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, the updateable parent is used for both
        ' roles, so ParentViewModel is always set whenever ParentUpdateableViewModel is.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

#End Region
#Region "Commands"

#End Region
#Region "Methods"

    ''' <summary>
    '''     Implement LoadListAsync
    ''' </summary>
    ''' <returns></returns>
    Protected Friend Async Function LoadListAsync(ModelList As List(Of Contact_SelectDashBoardSummaryByContact_ActionTypeModel)) As Task
        ' The list is rebuilt from scratch. An empty ModelList leaves VmList empty, but the change
        ' notification and refresh below still run.
        VmList.Clear()
        For Each Item In ModelList
            ' Passing True makes the item constructor add the item to VmList, so no Add is needed
            ' here. The With initializer assigns ItemModel only after that constructor, including
            ' its InitialiseViewModel call, has finished.
            Dim newVm = New Contact_SelectDashBoardSummaryByContact_ActionTypeViewModel(Me, True) With {.ItemModel = Item}
            ' Items are loaded one at a time in list order, and each load is awaited before the
            ' next item is created.
            Await newVm.InitialiseDataloadAsync()
        Next
        ' Change is announced once after the whole loop rather than once per item, and then the
        ' collection list is refreshed.
        RaisePropertyChanged ("VmList")
        RefreshCollectionList()
    End Function

#End Region

End Class

''' <summary>
''' Contact_SelectDashBoardSummaryByContact_ActionTypeViewModel Item
''' </summary>
Public Class Contact_SelectDashBoardSummaryByContact_ActionTypeViewModel
    Inherits ListItemBaseViewModel

#Region "Variables"
#End Region
#Region "Constructors"

    ''' <summary>
    '''     InstanceConstructor
    ''' </summary>
    ''' <param name="ParentCollection">Collection the instance belongs to</param>
    ''' <param name="Attach">Attach the instance to the collection</param>
    Public Sub New(ParentCollection As Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection, Attach As Boolean)
        ' In design mode the item is neither linked to a collection nor added to any VmList.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                ' The add goes through the ParentCollection property, which casts the
                ' ParentListCollection set just above back to this collection type.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        'Additional Constructors
        ItemTypeDsc = "Contact_SelectDashBoardSummaryByContact_ActionTypes"
        InitialiseViewModel()
    End Sub

#End Region
#Region "Properties"

    Public ReadOnly Property ParentCollection As Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection
        Get
            Return DirectCast(ParentListCollection, Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' The model is stored in the untyped ItemModelBase and cast back on read. Every field property
    ''' below reads and writes through this model.
    ''' </summary>
    Public Property ItemModel As Contact_SelectDashBoardSummaryByContact_ActionTypeModel
        Get
            Return DirectCast(ItemModelBase, Contact_SelectDashBoardSummaryByContact_ActionTypeModel)
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContact_ActionTypeModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("", "ActionCount")>
    Public Property ActionCount As Integer?
        Get
            ' Design mode shows the fixed sample value 1. With no model attached, or a model whose
            ' count has no value, the result is Nothing.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ActionCount.HasValue Then
                Return ItemModel.ActionCount
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' Writes are ignored while no model is attached. The property change is raised only
            ' when ChangePropertyValue reports that the value changed.
            If ItemModel Is Nothing Then Exit Property
            Dim gProdCols = ItemModel.ActionCount
            If ChangePropertyValue (Of Integer?)(ItemModel.ActionCount, value, "ActionCount") Then
                RaisePropertyChanged("ActionCount")
            End If
        End Set
    End Property

    Public ReadOnly Property ActionCount_Label As String
        Get
            Dim LabelString = ""
            ' A user-defined label takes priority. Otherwise the language string keyed by the
            ' property name is used, with the English text as its default.
            If UserGetLabelDsc("ActionCount", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("ActionCount", "Action Count")
        End Get
    End Property

    Public ReadOnly Property ActionCount_Visible As Boolean
        Get
            ' UserCodeCheckVisibility can force the field to be shown or hidden. Under
            ' DefaultAction the field is hidden only in View mode when it is empty, and any other
            ' enum result hides it.
            Select Case UserCodeCheckVisibility("ActionCount")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This is a lifted comparison. A count of 0 hides the field, but a Nothing
                        ' count makes the comparison Nothing, which If treats as False, so the
                        ' field stays visible.
                        If ActionCount = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActionCount_ToolTip As String
        Get
            Dim ToolTipString As String = UserDefinedToolTip("ActionCount")
            If ToolTipString = "" Then ToolTipString = ""
            Return ToolTipString
        End Get
    End Property

    <VSEditor("", "ActionType")>
    Public Property ActionType As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' ActionType is a non-nullable Integer, so Return Nothing yields 0 when no model is
            ' attached.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActionType
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim gProdCols = ItemModel.ActionType
            If ChangePropertyValue (Of Integer)(ItemModel.ActionType, value, "ActionType") Then
                RaisePropertyChanged("ActionType")
            End If
        End Set
    End Property

    Public ReadOnly Property ActionType_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("ActionType", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("ActionType", "Action Type")
        End Get
    End Property

    Public ReadOnly Property ActionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing an Integer with Nothing compares it with 0. So in View mode an
                        ' ActionType of 0, including the 0 returned with no model attached, hides
                        ' the field.
                        If ActionType = Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActionType_ToolTip As String
        Get
            Dim ToolTipString As String = UserDefinedToolTip("ActionType")
            If ToolTipString = "" Then ToolTipString = ""
            Return ToolTipString
        End Get
    End Property

    <VSEditor("", "ContactID")>
    Public Property ContactID As Guid?
        Get
            ' Design mode returns a fixed parsed Guid. Otherwise Nothing means either no model is
            ' attached or no ID is stored.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ContactID.HasValue Then
                Return ItemModel.ContactID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim gProdCols = ItemModel.ContactID
            If ChangePropertyValue (Of Guid?)(ItemModel.ContactID, value, "ContactID") Then
                RaisePropertyChanged("ContactID")
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("ContactID", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden whenever ContactID is Nothing, which
                        ' includes the case where no model is attached.
                        If ContactID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim ToolTipString As String = UserDefinedToolTip("ContactID")
            If ToolTipString = "" Then ToolTipString = ""
            Return ToolTipString
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Both parent properties are read from the owning collection, so an item without a
            ' collection reports Nothing for each.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region
#Region "Commands"

#End Region
#Region "Methods"

#End Region

End Class
