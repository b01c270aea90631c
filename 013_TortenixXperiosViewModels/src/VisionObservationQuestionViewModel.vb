' Extends the record card view model for vision observation questions with one read-write property
' that holds a vision observation category view model in a private backing field.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Partial Public Class VisionObservationQuestionViewModel
    Inherits RecordCardBaseViewModel(Of VisionObservationQuestionModel)

#Region "View Model Specific Methods & Properties"
#Region "View Model Properties"

    Public Property VisionObservationCategory_VisionObservationCategoryLK() As LKVisionObservationCategoryViewModel
        Get
            Return m_VisionObservationCategory_VisionObservationCategoryLK
        End Get
        Set(ByVal value As LKVisionObservationCategoryViewModel)
            ' Stores the value as given, with no check and no change notification raised here.
            m_VisionObservationCategory_VisionObservationCategoryLK = value
        End Set
    End Property
    Private m_VisionObservationCategory_VisionObservationCategoryLK As LKVisionObservationCategoryViewModel
#End Region
#End Region


End Class
