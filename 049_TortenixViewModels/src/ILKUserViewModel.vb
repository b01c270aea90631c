' Read-only view of one user: contact details and name, email signature text, theme name, a
' licence flag, an optional external contact key and a flag to block all communication. Only the
' model can be set through it.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKUserViewModel "

Public Interface ILKUserViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKUserModel As LKUserModel

    Overloads ReadOnly Property EmailSignature As String
    Overloads ReadOnly Property LicenceAllocated As Boolean
    Overloads ReadOnly Property Theme As String

    Overloads ReadOnly Property WorkEmail As String
    Overloads ReadOnly Property Email As String
    Overloads ReadOnly Property Title As String
    Overloads ReadOnly Property FirstName As String
    Overloads ReadOnly Property LastName As String

    Overloads ReadOnly Property Mobile1 As String


    ''' <summary>
    ''' Nullable, so a user with no linked contact reads as Nothing.
    ''' </summary>
    Overloads ReadOnly Property ZendevioContactID As System.Guid?
    Overloads ReadOnly Property BlockAllCommunication As Boolean


#End Region

End Interface

#End Region
