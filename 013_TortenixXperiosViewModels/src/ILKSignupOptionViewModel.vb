' View-model contract over a settable LKSignupOptionModel, exposing short and full descriptions
' and an Integer template number.
Imports Tortenix.Xperios.Models
Public Interface ILKSignupOptionViewModel
    Inherits ILKBaseViewModel


    Property LKSignupOptionModel As LKSignupOptionModel

    ReadOnly Property SignupDsc As String
    ReadOnly Property SignupFullDsc As String
    ReadOnly Property TemplateNo As Integer

End Interface
