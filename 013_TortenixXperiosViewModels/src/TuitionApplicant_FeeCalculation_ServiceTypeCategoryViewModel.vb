' Wraps one service-type-category model as a bindable list item that exposes a debtor, an activity
' count and a category byte. Each data property reads from and writes to the model held in the
' base class's ItemModelBase. Changes go through ChangePropertyValue, and notifications are raised
' only when it reports a change. Each field's _Label, _Visible and _ToolTip companions consult the
' base class's user hooks first, then XperiosLanguage text or fixed rules. Items are normally
' created by TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection.LoadListAsync,
' which attaches them and then assigns the model.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
                                           
Public Class TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModel
    Inherits ListItemBaseViewModel
    'ListItemViewModel[constructor]
    Public Sub New(ParentCollection As TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection, Attach As Boolean)
        'Register this Item
        If Not Bootstrapper.IsDesignMode Then
            ' Must be set before the Attach line, since ParentCollection is read through this base
            ' reference.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' The item registers itself in the parent's VmList. LoadListAsync relies on this and
            ' never adds the item itself.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        'Liste Label/Descriptions
        Me.ItemTypeDsc = "TuitionApplicant_FeeCalculation_ServiceTypeCategorys"
        ' Called after ItemTypeDsc is set, and also in design mode, where no parent is registered.
        Me.InitialiseViewModel()
    End Sub

    'ListItemViewModel[ParentCollectionShortcut]
    Public ReadOnly Property ParentCollection As TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection
        Get
            Return CType(Me.ParentListCollection, TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection)
        End Get
    End Property


    'ListItemViewModel[ItemModelShortcut]
    Public Shadows Property ItemModel() As TuitionApplicant_FeeCalculation_ServiceTypeCategoryModel
        Get
            ' Returns Nothing until a model is assigned. The property getters below check for that
            ' before touching fields.
            Return CType(Me.ItemModelBase, TuitionApplicant_FeeCalculation_ServiceTypeCategoryModel)
        End Get
        Set(ByVal value As TuitionApplicant_FeeCalculation_ServiceTypeCategoryModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("", "Debtor")>
    Public Property Debtor As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Debtor.HasValue Then
                    ' Returned only when the model's Debtor has a value; an empty Nullable and a
                    ' missing model both yield Nothing.
                    Dim Value = ItemModel.Debtor
                    Return Value
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim curvalue = ItemModel.Debtor
                Dim changed = ChangePropertyValue(curvalue, value, "Debtor")
                ' Only curvalue, as it stands after ChangePropertyValue, is written back to the
                ' model; value is not assigned directly.
                ItemModel.Debtor = curvalue
                If changed Then RaisePropertyChanged("Debtor")
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("Debtor", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.Railview Then
                        ' In Railview a debtor without a value hides the field; other view modes
                        ' always show it unless user code hides it.
                        If Debtor Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim DefaultToolTip As String = UserDefinedToolTip("Debtor")
            If DefaultToolTip = "" Then
                DefaultToolTip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return DefaultToolTip
        End Get
    End Property

    <VSEditor("", "NoOfActivity")>
    Public Property NoOfActivity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Dim Value = ItemModel.NoOfActivity
                Return Value
            Else
                ' Nothing converts to 0 for Integer, so a missing model reads as zero activities.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim curvalue = ItemModel.NoOfActivity
                Dim changed = ChangePropertyValue(curvalue, value, "NoOfActivity")
                ItemModel.NoOfActivity = curvalue
                If changed Then RaisePropertyChanged("NoOfActivity")
            End If
        End Set
    End Property

    Public ReadOnly Property NoOfActivity_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("NoOfActivity", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("NoOfActivity", "No Of Activity")
            End If
            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property NoOfActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.Railview Then
                        ' NoOfActivity = Nothing means a count of 0, so in Railview 0 activities
                        ' hide the field and 3 show it.
                        If NoOfActivity = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property NoOfActivity_ToolTip As String
        Get
            Dim DefaultToolTip As String = UserDefinedToolTip("NoOfActivity")
            If DefaultToolTip = "" Then
                DefaultToolTip = XperiosLanguage.GetLanguageString("NoOfActivity_ToolTip", "Enter No Of Activity")
            End If
            Return DefaultToolTip
        End Get
    End Property

    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Dim Value = ItemModel.ServiceTypeCategory
                Return Value
            Else
                ' Nothing converts to 0 for Byte, so a missing model reads as category 0.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim curvalue = ItemModel.ServiceTypeCategory
                Dim changed = ChangePropertyValue(curvalue, value, "ServiceTypeCategory")
                ItemModel.ServiceTypeCategory = curvalue
                If changed Then RaisePropertyChanged("ServiceTypeCategory")
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            ' The Select has no Case Else. A result other than the three listed leaves the getter
            ' returning False.
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModeEnum.Railview Then
                        ' Both branches return True, so the category stays visible in Railview
                        ' even when it is 0.
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim DefaultToolTip As String = UserDefinedToolTip("ServiceTypeCategory")
            If DefaultToolTip = "" Then
                ' Used only when UserDefinedToolTip returns "" or Nothing; the key adds "_ToolTip"
                ' to the field name.
                DefaultToolTip = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Enter Service Type Category")
            End If
            Return DefaultToolTip
        End Get
    End Property

End Class
