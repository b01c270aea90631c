' Presents one service-type-category row of a fee calculation as bindable properties backed by the
' model in ItemModel. It follows the same pattern as the payment-schedule view model: a value
' property plus Label, ToolTip and Visible companions, each of which consults a user-override hook
' before falling back to built-in text and rules. Instances are normally created and attached by
' the collection's LoadListAsync, which assigns ItemModel only after this constructor has
' finished.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class GroupMember_FeeCalculation_ServiceTypeCategoryViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Attach True adds the item to the parent's VmList here, and LoadListAsync fills its list this
    ''' way. The parent must be assigned first because ParentCollection reads it back.
    ''' </summary>
    Public Sub New(ParentCollection As GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection, Attach As Boolean)

        'When in design mode the parent list and attach code is not run
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' Assigned before InitialiseViewModel so initialisation sees it. When the item is built by
        ' LoadListAsync, ItemModel is still Nothing at this point.
        Me.ItemTypeDsc = "GroupMember_FeeCalculation_ServiceTypeCategorys"

        InitialiseViewModel()
    End Sub

    Public ReadOnly Overloads Property ParentCollection As GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' DirectCast throws if ItemModelBase holds a model of another type. Every value property reads
    ''' through this property and returns a default while it is Nothing.
    ''' </summary>
    Public Overloads Property ItemModel As GroupMember_FeeCalculation_ServiceTypeCategoryModel
        Get
            Return DirectCast(MyBase.ItemModelBase, GroupMember_FeeCalculation_ServiceTypeCategoryModel)
        End Get
        Set
            MyBase.ItemModelBase = Value
        End Set
    End Property

#Region "Debtor"

    <VSEditor("", "Debtor")>
    Public Property Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A missing debtor passes through as Nothing, which Debtor_Visible treats as empty
                ' in View mode.
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                If ChangePropertyValue(Of Guid?)(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' Hide and Show from user code decide outright. Notspecified hides a Debtor with no
            ' value only in View mode and shows the field in every other mode. Unrecognised enum
            ' values hide it.
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Debtor.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Debtor")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region "NoOfActivity"

    <VSEditor("", "NoOfActivity")>
    Public Property NoOfActivity As Integer
        Get
            ' A non-zero sample value, so the designer also passes the View-mode visibility check.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.NoOfActivity
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                If ChangePropertyValue(Of Integer)(ItemModel.NoOfActivity, value, "NoOfActivity") Then
                    RaisePropertyChanged("NoOfActivity")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property NoOfActivity_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("NoOfActivity", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("NoOfActivity", "No Of Activity")
            End If
            Return LabelDsc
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
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty. For example, in View mode NoOfActivity 0 hides the
                        ' field and 3 shows it.
                        If NoOfActivity = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoOfActivity_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("NoOfActivity")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("NoOfActivity_ToolTip", "Enter No Of Activity")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region "ServiceTypeCategory"

    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeCategory
            Else
                Return 0
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                If ChangePropertyValue(Of Byte)(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                    RaisePropertyChanged("ServiceTypeCategory")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified always shows this field, even when the value is 0, unlike
                    ' NoOfActivity.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            ' A Nothing or empty user tooltip falls back to the language lookup, because VB's =
            ' treats Nothing as "".
            Dim ToolTip As String = UserDefinedToolTip("ServiceTypeCategory")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Enter Service Type Category")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

End Class
