Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Lookup view model for one resource assigned to a hire, read from LKBaseModel cast to
''' LKHireAssignmentModel. In design mode, or before a model is loaded, each getter returns a
''' placeholder value instead of reading the model.
''' </summary>
Public Class LKHireAssignmentViewModel
    Inherits LKBaseViewModel
    Implements ILKHireAssignmentViewModel

    Public Property LKHireAssignmentModel As LKHireAssignmentModel Implements ILKHireAssignmentViewModel.LKHireAssignmentModel
        Get
            Return DirectCast(Me.LKBaseModel, LKHireAssignmentModel)
        End Get
        Set(ByVal value As LKHireAssignmentModel)
            Me.LKBaseModel = value
            Me.RaisePropertyChanged("LKHireAssignmentModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.LKHireAssignmentModel.ID
        End Get
    End Property

    Public ReadOnly Property DateAssigned As Date? Implements ILKHireAssignmentViewModel.DateAssigned
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return Nothing
            Return Me.LKHireAssignmentModel.DateAssigned
        End Get
    End Property

    Public ReadOnly Property DateProvided As Date? Implements ILKHireAssignmentViewModel.DateProvided
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return Nothing
            Return Me.LKHireAssignmentModel.DateProvided
        End Get
    End Property

    Public ReadOnly Property DateReturnDue As Date? Implements ILKHireAssignmentViewModel.DateReturnDue
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return Nothing
            Return Me.LKHireAssignmentModel.DateReturnDue
        End Get
    End Property

    Public ReadOnly Property DateReturned As Date? Implements ILKHireAssignmentViewModel.DateReturned
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return Nothing
            Return Me.LKHireAssignmentModel.DateReturned
        End Get
    End Property

    Public ReadOnly Property PupilID As Guid? Implements ILKHireAssignmentViewModel.PupilID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return Nothing
            Return Me.LKHireAssignmentModel.PupilID
        End Get
    End Property

    Public ReadOnly Property HireID As Guid Implements ILKHireAssignmentViewModel.HireID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return Guid.Empty
            Return Me.LKHireAssignmentModel.HireID
        End Get
    End Property

    Public ReadOnly Property ResourceID As Guid Implements ILKHireAssignmentViewModel.ResourceID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return Guid.Empty
            Return Me.LKHireAssignmentModel.ResourceID
        End Get
    End Property

    Public ReadOnly Property FirstName As String Implements ILKHireAssignmentViewModel.FirstName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return ""
            Return Me.LKHireAssignmentModel.FirstName
        End Get
    End Property

    Public ReadOnly Property LastName As String Implements ILKHireAssignmentViewModel.LastName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return ""
            Return Me.LKHireAssignmentModel.LastName
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKHireAssignmentViewModel.BlockAllCommunication
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return False
            Return Me.LKHireAssignmentModel.BlockAllCommunication.GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property Individual As Boolean Implements ILKHireAssignmentViewModel.Individual
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return False
            Return Me.LKHireAssignmentModel.Individual
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName As String Implements ILKHireAssignmentViewModel.DebtorFirstName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return ""
            Return Me.LKHireAssignmentModel.DebtorFirstName
        End Get
    End Property

    Public ReadOnly Property DebtorLastName As String Implements ILKHireAssignmentViewModel.DebtorLastName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return ""
            Return Me.LKHireAssignmentModel.DebtorLastName
        End Get
    End Property

    Public ReadOnly Property DebtorContactName As String Implements ILKHireAssignmentViewModel.DebtorContactName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return ""
            Return Me.LKHireAssignmentModel.DebtorContactName
        End Get
    End Property

    Public ReadOnly Property DebtorBlockAllCommunication As Boolean Implements ILKHireAssignmentViewModel.DebtorBlockAllCommunication
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return False
            Return Me.LKHireAssignmentModel.DebtorBlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property ResourceDsc As String Implements ILKHireAssignmentViewModel.ResourceDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return ""
            Return Me.LKHireAssignmentModel.ResourceDsc
        End Get
    End Property

    Public ReadOnly Property RefID As String Implements ILKHireAssignmentViewModel.RefID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return ""
            Return Me.LKHireAssignmentModel.RefID
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc As String Implements ILKHireAssignmentViewModel.ResourceGroupDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return ""
            Return Me.LKHireAssignmentModel.ResourceGroupDsc
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType As String Implements ILKHireAssignmentViewModel.ResourceCategoryType
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKHireAssignmentModel Is Nothing Then Return ""
            Return Me.LKHireAssignmentModel.ResourceCategoryType
        End Get
    End Property

End Class
