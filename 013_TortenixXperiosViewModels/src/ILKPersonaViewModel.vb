Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Persona View Model
''' </summary>
Public Interface ILKPersonaViewModel
    Inherits ILKBaseViewModel

    Property LKPersonaModel As LKPersonaModel

    ''' <summary>
    ''' Short and full descriptions are two separate read-only strings.
    ''' </summary>
    ReadOnly Property PersonaDsc As String

    ReadOnly Property PersonaFullDsc As String

End Interface
