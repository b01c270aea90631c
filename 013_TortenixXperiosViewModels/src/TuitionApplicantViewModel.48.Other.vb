' Lines of another version moved out of TuitionApplicantViewModel.48.vb (out of the build, see the vbproj)
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Partial Class TuitionApplicantViewModel

    Public Overrides ReadOnly Property InvoiceFrequency_Visible As Boolean
        Get
            ' Icelantic service types never show invoice frequency, even when the service type
            ' itself allows it.
            Return ServiceType_InvoiceFrequency_Visible AndAlso
                   ServiceTypeCategory <> ServiceTypeModel.ServiceTypeCategoryEnum.Icelantic
        End Get
    End Property
    Public ReadOnly Property ShowTransferToButton As Boolean
        Get
            Select Case ServiceTypeCategory
                ' No transfer button is shown for nursery, club or retained fee service types.
                ' Every other category shows it.
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Nursery, ServiceTypeModel.ServiceTypeCategoryEnum.Club, ServiceTypeModel.ServiceTypeCategoryEnum.RetainedFee
                    Return False
                Case Else
                    Return True
            End Select
        End Get
    End Property

End Class
