Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKPayScaleViewModel
       Inherits ILKBaseViewModel

       Property LKPayScaleModel As LKPayScaleModel
       ReadOnly Property PayScaleDsc As String
       ''' <summary>
       ''' A plain Boolean, so a pay scale is either hourly or not, with no unset state.
       ''' </summary>
       ReadOnly Property IsHourlyRate As Boolean
   End Interface
