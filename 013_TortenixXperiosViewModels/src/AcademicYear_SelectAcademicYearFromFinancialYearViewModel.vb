' Wraps one academic-year record as a list item of its owning collection, exposing the record's
' academic-year Guid with the label, visibility and tooltip text shown beside it. Reads and writes
' go through ItemModel, which is the base ItemModelBase cast to the specific model type. An edit
' flags the model, the item and, when attached, the owning collection as modified. Outside design
' mode the constructor links the item to the collection it is given and, when asked to attach,
' appends the item to that collection's VmList.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class AcademicYear_SelectAcademicYearFromFinancialYearViewModel
    Inherits ListItemBaseViewModel

#Region " Properties - List Item specific "

    ''' <summary>
    ''' Casts the base ParentListCollection to the specific collection type; CType throws if the
    ''' base holds a different collection type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As AcademicYear_SelectAcademicYearFromFinancialYearViewModelCollection
        Get
            Return CType(ParentListCollection, AcademicYear_SelectAcademicYearFromFinancialYearViewModelCollection)
        End Get
    End Property

#End Region
#Region " Properties - Model Representation "

    Public Shadows Property ItemModel As AcademicYear_SelectAcademicYearFromFinancialYearModel
        Get
            Return CType(ItemModelBase, AcademicYear_SelectAcademicYearFromFinancialYearModel)
        End Get
        Set(value As AcademicYear_SelectAcademicYearFromFinancialYearModel)
            ItemModelBase = value
        End Set
    End Property

#End Region
#Region " Properties - ViewModel Representation of Model Data "

    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no model assigned yet, the getter yields the Guid default instead of
                ' failing.
                Return If(ItemModel Is Nothing, Nothing, ItemModel.AcademicYear)
            End If
        End Get
        Set(value As Guid)
            ' A write made before a model is assigned is dropped without any error.
            If ItemModel Is Nothing Then
                Exit Property
            Else
                ' The prior value is captured before the change so that PropertyModified below
                ' receives it.
                Dim CurrentValue = ItemModel.AcademicYear
                If ChangePropertyValue(Of Guid)(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                End If
                ' The model and the item are marked modified even when ChangePropertyValue reports
                ' no change; only the PropertyChanged notification depends on its result.
                ItemModel.MarkAsModified()

                ' A detached item does not flag the collection, so only attached items make the
                ' collection count as modified.
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid)("AcademicYear", CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim Label As String = ""
            ' A user-defined label wins; otherwise the language string is used, with Academic Year
            ' as the fallback.
            If Not UserGetLabelDsc("AcademicYear", Label) Then Label = XperiosLanguage.GetLanguageString(Key:="AcademicYear", Fallback:="Academic Year")
            Return Label
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Show and Default both give visible, while Hide and any unlisted enum value give
            ' hidden.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            AcademicYear_ToolTip = UserDefinedToolTip("AcademicYear")
            If AcademicYear_ToolTip = "" Then AcademicYear_ToolTip = ""
        End Get
    End Property

#End Region
#Region " Properties - Parent Relationships "

    Public Shadows ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Parent links are read through the owning collection, so an item without one reports
            ' Nothing here and in ParentContainerViewModel.
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentUpdateableViewModel)
        End Get
    End Property

    Public Shadows ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentContainerViewModel)
        End Get
    End Property

#End Region
#Region " Methods - construction "

    Public Sub New(ParentCollection As AcademicYear_SelectAcademicYearFromFinancialYearViewModelCollection,
                   Attach As Boolean)
        MyBase.New()

        ' In design mode no parent is stored and the item is never added to any list.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = CType(ParentCollection, IListBaseViewCollection)
            Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ItemTypeDsc = "AcademicYear_SelectAcademicYearFromFinancialYears"

        ' Setup with the default UI strings.
        InitialiseViewModel()

    End Sub

#End Region

End Class
