Imports System.Runtime.CompilerServices
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

''' <summary>
''' Process-wide state shared by every view model; all members are Shared, so a value set
''' anywhere is seen everywhere for the rest of the session.
''' </summary>
Partial Public Class XperiosViewModel

    Public Shared Property DotNet6Installed As Boolean

    Public Shared Property DotNetVersion As String

    Public Shared Property b2c_ClientID = "YOUR-B2C-CLIENT-ID"

    Public Shared Property TasksViewModel As TaskTypesViewModel

    ''' <summary>
    ''' The same value as CurrentCustomerModel, under the name some callers use.
    ''' </summary>
    Public Shared Property CurrentCustomer As CustomerModel
        Get
            Return CurrentCustomerModel
        End Get
        Set(value As CustomerModel)
            CurrentCustomerModel = value
        End Set
    End Property

    ''' <summary>
    ''' The same value as CurrentUserModel, under the name some callers use.
    ''' </summary>
    Public Shared Property CurrentUser As UserModel
        Get
            Return CurrentUserModel
        End Get
        Set(value As UserModel)
            CurrentUserModel = value
        End Set
    End Property

    Public Shared Property ZendevioContactViewModelCollection As ZendevioContactViewModelCollection

End Class
