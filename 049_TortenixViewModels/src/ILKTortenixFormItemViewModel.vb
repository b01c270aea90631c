' Declares a view-model for one item of a Tortenix form: a settable LKTortenixFormItemModel, the
' form's Guid, a type and a sequence, labels, and validation limits.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKTortenixFormItemViewModel
	Inherits ILKBaseViewModel

	Property LKTortenixFormItemModel As LKTortenixFormItemModel
       ReadOnly Property TortenixForm As Guid
       ReadOnly Property TortenixFormItemType As Byte
       ''' <summary>
       ''' SequenceNo is a Byte, so it ranges from 0 to 255.
       ''' </summary>
       ReadOnly Property SequenceNo As Byte
       ReadOnly Property Label As String
       ReadOnly Property SubLabel As String
       ''' <summary>
       ''' The value limits and the character limits are separate pairs of Integers.
       ''' </summary>
       ReadOnly Property MinValue As Integer
       ReadOnly Property MaxValue As Integer
       ReadOnly Property ValidRegex As String
       ReadOnly Property ValidFormula As String
       ReadOnly Property MaxChar As Integer
       ReadOnly Property MinChar As Integer
   End Interface
