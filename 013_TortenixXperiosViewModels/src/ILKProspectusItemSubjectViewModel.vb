Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Activity Subject Links
''' </summary>
Public Interface ILKProspectusItemSubjectViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The Model
    ''' </summary>
    Property LKProspectusItemSubjectModel As LKProspectusItemSubjectModel

    ''' <summary>
    ''' Links one item to one subject; both sides are required.
    ''' </summary>
    ReadOnly Property ProspectusItem As Guid

    ReadOnly Property Subject As Guid

End Interface
