' View-model contract over a settable LKTranslationModel, exposing the source, translation key and
' translated description as strings.
Imports Tortenix.Xperios.Models
Public Interface ILKTranslationViewModel
    Inherits ILKBaseViewModel


    Property LKTranslationModel As LKTranslationModel

    ReadOnly Property Source As String
    ReadOnly Property TranslationKey As String
    ReadOnly Property TranslationDsc As String

End Interface
