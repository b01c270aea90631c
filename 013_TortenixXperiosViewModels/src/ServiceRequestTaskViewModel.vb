' Holds the service type category of one service request task and turns it into an icon name for
' display. The setter raises PropertyChanged only when ChangePropertyValue returns True, and
' ServiceRequestIcon is worked out from the category each time it is read.
Imports Tortenix.Xperios.Models

Public Class ServiceRequestTaskViewModel
    Inherits TaskViewModel

    Private m_ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum

    Public Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            Return Me.m_ServiceTypeCategory
        End Get
        Set(value As ServiceTypeModel.ServiceTypeCategoryEnum)
            If Me.ChangePropertyValue(Of ServiceTypeModel.ServiceTypeCategoryEnum)(Me.m_ServiceTypeCategory, value, "") Then
                Me.RaisePropertyChanged(NameOf(Me.ServiceTypeCategory))
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceRequestIcon As String
        Get
            ' Only ConsultancyAndWorkshops has an icon name of its own; every other category falls
            ' back to Activity.
            Select Case Me.ServiceTypeCategory
                Case ServiceTypeModel.ServiceTypeCategoryEnum.ConsultancyAndWorkshops
                    Return "WorkshopsAndConsultancy"
                Case Else
                    Return "Activity"
            End Select
        End Get
    End Property

End Class
