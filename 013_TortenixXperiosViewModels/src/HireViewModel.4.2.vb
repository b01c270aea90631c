' Holds the constructor, a data-access shortcut and the VAT properties of the hire view model.
' Each VAT property reads from the loaded item model first, then from the lookup view model by
' field name. Writes go only into the item model and flag the item, its parent collection and the
' view model itself as modified. They also raise change notices for the value and its formatted
' twin. Labels and tooltips prefer user-defined text and fall back to the language resources.
Imports Microsoft.VisualBasic.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class HireViewModel

#Region " Constructor & InitialiseViewModel "
    ''' <summary>
    ''' Every field is assigned before InitialiseViewModel runs at the end, so initialisation sees
    ''' the parent links, the model, the attachment flag and the item type text set to Hires.
    ''' </summary>
    Public Sub New(ParentCollection As HireViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The null-conditional leaves ParentViewModel as Nothing when no parent collection is
        ' given, instead of failing at this line.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        Me.HireAssignmentViewModelCollection = New HireAssignmentViewModelCollection(Me.RootViewModel, Me)

        'Add to parent collection
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        'Set up type
        Me.ItemTypeDsc = "Hires"

        'Initialise
        Me.InitialiseViewModel()
    End Sub

#End Region

#Region " Data Access "
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        ' Reuses the overload that takes an explicit ID, passing this item's own ID and the same
        ' dependants mask, which is 0 by default.
        Return Await GetItemAsync(Me.ID, IncludeDependantsMask)
    End Function
#End Region

#Region " Linked Table Loading "
#End Region

#Region " Custom properties (HireModel) "
    Public Overrides Property VATRate As Single  'VATRate
        Get
            ' Design mode returns a fixed 1.0 so designers can show a value without a model; with
            ' neither a model nor a lookup view model the rate is 0.
            If Bootstrapper.IsDesignMode Then Return 1.0F
            If Not ItemModel Is Nothing Then
                Return ItemModel.VATRate
            ElseIf Not Me.LKHireViewModel Is Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Single)("VATRate")
            Else
                Return 0
            End If
        End Get
        Set(value As Single)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Single = ItemModel.VATRate
                ' Change notices for the value and its _Formatted property fire only when
                ' ChangePropertyValue reports a difference, but the modified flags below are set
                ' on every call with a model.
                Dim hasChanged = ChangePropertyValue(ItemModel.VATRate, value, "VATRate")
                If hasChanged Then
                    RaisePropertyChanged("VATRate")
                    RaisePropertyChanged("VATRate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' OldValue was read before the change, so PropertyModified receives the previous
                ' rate rather than the new one.
                PropertyModified(Of Single)("VATRate", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim res As String = ""
            ' UserGetLabelDsc fills res and returns True when a user label exists; otherwise the
            ' language string keyed VATRate is used, with VATRate itself as the default text.
            If Not UserGetLabelDsc("VATRate", res) Then res = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VATRate")
            ' An empty result means no user tooltip is defined, so the language resource is used
            ' instead.
            If res = "" Then res = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            Return res
        End Get
    End Property
    Public Overrides Property VATValue As Decimal  'VATValue
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            If Not ItemModel Is Nothing Then
                Return ItemModel.VATValue
            ElseIf Not Me.LKHireViewModel Is Nothing Then
                Return Me.LKHireViewModel.GetValue(Of Decimal)("VATValue")
            Else
                ' Nothing for a Decimal is 0D, which matches the VATRate fallback of 0.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Decimal = ItemModel.VATValue
                Dim hasChanged = ChangePropertyValue(ItemModel.VATValue, value, "VATValue")
                If hasChanged Then
                    RaisePropertyChanged("VATValue")
                    RaisePropertyChanged("VATValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Decimal)("VATValue", OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("VATValue", res) Then res = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return res
        End Get
    End Property
    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("VATValue")
            If res = "" Then res = XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")
            Return res
        End Get
    End Property

#End Region

#Region " Linked lookups (HireModel) "
#End Region

End Class
