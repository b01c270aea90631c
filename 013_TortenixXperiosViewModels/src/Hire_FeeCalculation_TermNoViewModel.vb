Imports Tortenix.Xperios.Core

''' <summary>
''' One term row of a hire fee calculation; the values are read from the item model.
''' </summary>
Public Class Hire_FeeCalculation_TermNoViewModel
    Inherits ListItemBaseViewModel

    Public Sub New(ParentCollection As Hire_FeeCalculation_TermNoViewModelCollection, Attach As Boolean)
        MyBase.New()

        If Not IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ItemTypeDsc = "Hire_FeeCalculation_TermNos"
        InitialiseViewModel()
    End Sub

    Public Overloads ReadOnly Property ParentCollection As Hire_FeeCalculation_TermNoViewModelCollection
        Get
            Return DirectCast(ParentListCollection, Hire_FeeCalculation_TermNoViewModelCollection)
        End Get
    End Property

    Public Overloads Property ItemModel As Models.Hire_FeeCalculation_TermNoModel
        Get
            Return DirectCast(ItemModelBase, Models.Hire_FeeCalculation_TermNoModel)
        End Get
        Set(value As Models.Hire_FeeCalculation_TermNoModel)
            ItemModelBase = value
        End Set
    End Property

End Class
