Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the GroupSubject Type View Model
''' </summary>
Public Interface ILKGroupSubjectViewModel
    Inherits ILKBaseViewModel

    Property LKGroupSubjectModel As LKGroupSubjectModel

    ''' <summary>
    ''' Links one group to one subject; both keys are required.
    ''' </summary>
    ReadOnly Property GroupID As Guid

    ReadOnly Property Subject As Guid

End Interface
