Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Language View Model
''' </summary>
Public Interface ILKLanguageViewModel
    Inherits ILKBaseViewModel

    Property LKLanguageModel As LKLanguageModel

    ''' <summary>
    ''' Description and code are separate strings, both read-only here.
    ''' </summary>
    ReadOnly Property LanguageDsc As String

    ReadOnly Property LanguageCode As String

End Interface
