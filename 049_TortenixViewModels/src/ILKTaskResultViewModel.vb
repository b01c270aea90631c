Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKTaskResultViewModel
Inherits ILKBaseViewModel

Property LKTaskResultModel As LKTaskResultModel
    ReadOnly Property TaskResultDsc As String
    ReadOnly Property Colour As String
''' <summary>
''' Three independent Booleans, so any combination of pay, charge and makeup can be
''' represented.
''' </summary>
ReadOnly Property PayTeacher As Boolean
ReadOnly Property ChargeCustomer As Boolean
ReadOnly Property MakeupRequired As Boolean
''' <summary>
''' Colour and ColourHex are separate Strings; nothing here keeps them in step.
''' </summary>
ReadOnly Property ColourHex As String
ReadOnly Property AvailableOnline As Boolean
End Interface
