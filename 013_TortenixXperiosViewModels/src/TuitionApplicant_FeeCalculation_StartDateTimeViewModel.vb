Imports Tortenix.Xperios.Core

''' <summary>
''' One start date and time of a fee calculation, held by TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection.
''' </summary>
Public Class TuitionApplicant_FeeCalculation_StartDateTimeViewModel
  Inherits ListItemBaseViewModel

  Public Sub New(ParentCollection As TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection, Attach As Boolean)
    MyBase.New()

    If Not IsDesignMode Then
      ParentListCollection = ParentCollection
      Attached = Attach
      If Attach Then ' We create viewmodels for various reasons, including lookups, if Attached = True we add this viewmodel to the Parent Collection, otherwise we don't.
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    ' If we check for a specific type in any Views - we need to set this value.
    ItemTypeDsc = "TuitionApplicant_FeeCalculation_StartDateTimes"
    ' Initialise the View Model - Set Properties to Defaults and allow for overrides in Sub Classes.
    InitialiseViewModel()
  End Sub

  Public Overloads ReadOnly Property ParentCollection As TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection
    Get
      Return DirectCast(ParentListCollection, TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection)
    End Get
  End Property

  Public Overloads Property ItemModel As Models.TuitionApplicant_FeeCalculation_StartDateTimeModel
    Get
      Return DirectCast(ItemModelBase, Models.TuitionApplicant_FeeCalculation_StartDateTimeModel)
    End Get
    Set(value As Models.TuitionApplicant_FeeCalculation_StartDateTimeModel)
      ItemModelBase = value
    End Set
  End Property

End Class
