Imports Tortenix.Xperios.Core

''' <summary>
''' Wraps one session event lookup model and exposes its values, for the session event screens
''' (SessionEventViewModel and its collection).
''' </summary>
Public Class LKSessionEventViewModel
    Inherits LKBaseViewModel
    Implements ILKSessionEventViewModel

    Public Property LKSessionEventModel As Models.LKSessionEventModel Implements ILKSessionEventViewModel.LKSessionEventModel
        Get
            ' The model is held in the base class's LKBaseModel, so base logic and this typed
            ' property share one instance.
            Return LKBaseModel
        End Get
        Set(value As Models.LKSessionEventModel)
            LKBaseModel = value
            RaisePropertyChanged("LKSessionEventModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKSessionEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKSessionEventModel.ID
        End Get
    End Property

    Public ReadOnly Property SessionID As Guid Implements ILKSessionEventViewModel.SessionID
        Get
            If Bootstrapper.IsDesignMode OrElse LKSessionEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKSessionEventModel.SessionID
        End Get
    End Property

    Public ReadOnly Property DateTimeStamp As Date Implements ILKSessionEventViewModel.DateTimeStamp
        Get
            If Bootstrapper.IsDesignMode OrElse LKSessionEventModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKSessionEventModel.DateTimeStamp
        End Get
    End Property

    Public ReadOnly Property EventJson As String Implements ILKSessionEventViewModel.EventJson
        Get
            If Bootstrapper.IsDesignMode OrElse LKSessionEventModel Is Nothing Then Return "(EventJson Value)"
            Return LKSessionEventModel.EventJson
        End Get
    End Property

End Class
