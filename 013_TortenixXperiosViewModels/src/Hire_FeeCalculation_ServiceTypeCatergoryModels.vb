' Provides a collection view model for service type category rows and the item view model that
' represents each row. LoadListAsync rebuilds the list in order: it clears VmList, then for each
' model it builds an attached item, which adds itself to VmList, assigns the model, and awaits
' that item's data load before moving to the next. After the loop it raises a single VmList
' notification and asks the base class to check that the current record is still valid. A Nothing
' ModelList makes For Each throw NullReferenceException after VmList has already been cleared.
' Each item exposes Debtor, NoOfActivity and ServiceTypeCategory with Label, ToolTip and Visible
' companions, driven by user-extension hooks that fall back to language strings.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.UserExtensionCode.HireManagement

''' <summary>
''' The collection keeps no list of its own; its items live in the base VmList, and each item adds
''' itself there when constructed with Attach True.
''' </summary>
Public Class Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection
    Inherits ListBaseViewModelCollection(Of Hire_FeeCalculation_ServiceTypeCategoryViewModel)

#Region " Constructors "
    '----------------------------------------------------------------------
    ' These Constructors create the List Viewmodel specifying the data
    Public Sub New()
        ' The parameterless form sets IsDependancyViewModel before initialising and leaves the
        ' root and parent view models unset.
        IsDependancyViewModel = False
        MyBase.InitialiseViewModel()
    End Sub
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        ' The root and parent are stored and ComplexViewModel is set False before
        ' InitialiseViewModel runs. IsDependancyViewModel is not touched in this form.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = False
        MyBase.InitialiseViewModel()
    End Sub

#End Region

    '----------------------------------------------------------------------
    ' This Method loads the List Items into the Viewmodel
    '
    Protected Friend Async Function LoadListAsync(ModelList As List(Of Hire_FeeCalculation_ServiceTypeCategoryModel)) As Task
        ' Clear down Current List
        VmList.Clear()
        ' Add Each Database Row
        For Each Model As Hire_FeeCalculation_ServiceTypeCategoryModel In ModelList
            ' Attach True makes the constructor add the item to VmList, so the loop never calls
            ' Add; adding it here as well would list each row twice.
            Dim IVm As New Hire_FeeCalculation_ServiceTypeCategoryViewModel(Me, True)
            ' The item is already in VmList at this point, and its model is attached before its
            ' data load is awaited.
            IVm.ItemModel = Model
            ' Items load one after another, because each await finishes before the next model is
            ' processed.
            Await IVm.InitialiseDataloadAsync()
        Next
        ' One VmList notification is raised after the whole loop rather than one per item. With an
        ' empty ModelList the list ends empty, and the notification and the refresh still happen.
        RaisePropertyChanged("VmList")
        ' Check the Current Record is still valid
        RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.CheckCurrent)

    End Function


End Class

''' <summary>
''' The item keeps no field values of its own; each data property reads and writes through
''' ItemModel, and the constructor links the item to its collection.
''' </summary>
Public Class Hire_FeeCalculation_ServiceTypeCategoryViewModel
    Inherits ListItemBaseViewModel

#Region " Constructors "

    ''' <summary>
    ''' With Attach True the item adds itself to the parent's VmList, which LoadListAsync relies on.
    ''' With Attach False only the parent reference is kept, and in design mode neither step runs.
    ''' </summary>
    Public Sub New(ParentCollection As Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach = True Then
                ' ParentCollection casts ParentListCollection, so the assignment above has to come
                ' first.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ItemTypeDsc = "Hire_FeeCalculation_ServiceTypeCategorys"
        Call InitialiseViewModel()
    End Sub

#End Region

    '-------------------------------------------------------------------------------------------
    ' This property Casts the Parent list VM as the appropriate list type
    '
    Public ReadOnly Property ParentCollection As Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection
        Get
            ' CType throws InvalidCastException if the stored collection is of another type, and
            ' yields Nothing if none was stored.
            Return CType(ParentListCollection, Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection)
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property Casts the Itemmodel to the appropriate type
    '
    Public Property ItemModel As Hire_FeeCalculation_ServiceTypeCategoryModel
        Get
            ' A base model of another type throws InvalidCastException here, and an unset one
            ' gives Nothing, which each data getter checks for.
            Return CType(ItemModelBase, Hire_FeeCalculation_ServiceTypeCategoryModel)
        End Get
        Set(value As Hire_FeeCalculation_ServiceTypeCategoryModel)
            ItemModelBase = value
        End Set
    End Property


#Region " Property Debtor "

    '-------------------------------------------------------------------------------------------
    ' This property manages the data value
    '
    <VSEditor("", "Debtor")>
    Public Property Debtor As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' A model Debtor with no value returns an empty Nullable, which is the same result as
            ' a missing model.
            Return If(ItemModel.Debtor.HasValue, ItemModel.Debtor, Nothing)
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Exit Property
            If (ChangePropertyValue(ItemModel.Debtor, value, "Debtor") = True) Then
                RaisePropertyChanged("Debtor")
            End If
        End Set
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Label
    '
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Debtor", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return Value
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Visibility
    '
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty Debtor hides the field, and that includes the
                            ' case where there is no model.
                            If Not Debtor.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Tooltip
    '
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim ttt As String = UserDefinedToolTip("Debtor")
            ' The VB string = treats Nothing as "", so a hook returning Nothing also falls back to
            ' the language string.
            If ttt = "" Then
                ttt = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return ttt
        End Get
    End Property


#End Region

#Region " Property NoOfActivity "

    '-------------------------------------------------------------------------------------------
    ' This property manages the data value
    '
    <VSEditor("", "NoOfActivity")>
    Public Property NoOfActivity As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' For Integer, Nothing converts to 0, so a missing model reads as zero activities and
            ' is hidden in View mode.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.NoOfActivity
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            ' PropertyChanged is raised only when ChangePropertyValue returns True.
            If (ChangePropertyValue(ItemModel.NoOfActivity, value, "NoOfActivity") = True) Then
                RaisePropertyChanged("NoOfActivity")
            End If
        End Set
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Label
    '
    Public ReadOnly Property NoOfActivity_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("NoOfActivity", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("NoOfActivity", "No Of Activity")
            End If
            Return Value
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Visibility
    '
    Public ReadOnly Property NoOfActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfActivity")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a count of 0 hides the field. Any other count shows it,
                            ' and that includes a negative one, since only equality with 0 is
                            ' tested.
                            If NoOfActivity = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Tooltip
    '
    Public ReadOnly Property NoOfActivity_ToolTip As String
        Get
            Dim ttt As String = UserDefinedToolTip("NoOfActivity")
            If ttt = "" Then
                ttt = XperiosLanguage.GetLanguageString("NoOfActivity_ToolTip", "Enter No Of Activity")
            End If
            Return ttt
        End Get
    End Property


#End Region

#Region " Property ServiceTypeCategory "

    '-------------------------------------------------------------------------------------------
    ' This property manages the data value
    '
    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' For Byte, Nothing converts to 0, so a missing model gives category 0. The type
            ' limits values to 0 through 255.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ServiceTypeCategory
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then Exit Property
            If (ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") = True) Then
                RaisePropertyChanged("ServiceTypeCategory")
            End If
        End Set
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Label
    '
    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return Value
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Visibility
    '
    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no value check for View mode, so when user code returns
                    ' Notspecified the category shows in every mode, even when it is 0.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    ' This property manages the data fields View Editor Tooltip
    '
    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim ttt As String = UserDefinedToolTip("ServiceTypeCategory")
            If ttt = "" Then
                ttt = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Enter Service Type Category")
            End If
            Return ttt
        End Get
    End Property


#End Region

End Class
