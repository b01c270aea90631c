Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the PayScale View Model
''' </summary>
Public Interface ILKPayScaleViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The model is the only writable member; PayScaleDsc is read-only through this contract.
    ''' </summary>
    Property LKPayScaleModel As LKPayScaleModel

    ReadOnly Property PayScaleDsc As String

End Interface
