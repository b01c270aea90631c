' Holds the charge collection, the charge currently bound to the details panel, and the form's
' size. The width and height come from user hooks when positive, otherwise from fixed defaults.
Option Explicit On
Option Strict On

Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels

Partial Public Class ActivityRateViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.ActivityRateModel)

    Public Property ActivityRateChargeViewModelCollection As ActivityRateChargeViewModelCollection

    Public Sub New()


    End Sub

    Private m_CurrentActivityRateChargeViewModel As ActivityRateChargeViewModel

    ' a property to hold the current activity rate charge view model
    ' so we can know which one is to bind to the details form control
    Public Property CurrentActivityRateChargeViewModel As ActivityRateChargeViewModel
        Get
            Return m_CurrentActivityRateChargeViewModel
        End Get
        Set(value As ActivityRateChargeViewModel)
            ' An empty name is passed to ChangePropertyValue, and the notification for this
            ' property is raised explicitly when the value changes.
            If ChangePropertyValue(m_CurrentActivityRateChargeViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentActivityRateChargeViewModel))
            End If
        End Set
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive hook value wins; zero or a negative value falls back to 800, e.g. a hook
            ' result of 0 gives a width of 800.
            If Me.UserGetFormWidth > 0 Then
                Return Me.UserGetFormWidth
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule for height: a non-positive hook value gives 350.
            If Me.UserGetFormHeight > 0 Then
                Return Me.UserGetFormHeight
            Else
                Return 350
            End If
        End Get
    End Property
End Class
