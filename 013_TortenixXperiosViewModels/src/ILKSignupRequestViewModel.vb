' View-model contract over a settable LKSignupRequestModel. CustomerID is the only nullable Guid
' here, so it may be Nothing while ContactID always holds a value.
Imports Tortenix.Xperios.Models
Public Interface ILKSignupRequestViewModel
    Inherits ILKBaseViewModel


    Property LKSignupRequestModel As LKSignupRequestModel

    ReadOnly Property BusinessName As String
    ReadOnly Property InterestSource As Guid
    ReadOnly Property SignupOption As Guid
    ReadOnly Property RequestDate As DateTime
    ReadOnly Property CustomerID As Guid?
    ReadOnly Property ContactID As Guid

End Interface
