Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the InterestSource View Model
''' </summary>
Public Interface ILKInterestSourceViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The model is the only writable member; the description below is read-only through this
    ''' contract.
    ''' </summary>
    Property LKInterestSourceModel As LKInterestSourceModel

    ReadOnly Property InterestSourceDsc As String

End Interface
