Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Activity Language Links
''' </summary>
Public Interface ILKProspectusItemLanguageViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The Model
    ''' </summary>
    Property LKProspectusItemLanguageModel As LKProspectusItemLanguageModel

    ''' <summary>
    ''' Item and language are both required; Title and DescriptionDetail hold the text for that
    ''' pairing.
    ''' </summary>
    ReadOnly Property ProspectusItem As Guid

    ReadOnly Property Language As Guid

    ReadOnly Property Title As String

    ReadOnly Property DescriptionDetail As String

End Interface
