''' <summary>
''' Carries a single count of diary records added, 0 on construction, and its setter stores any
''' Integer as given; its shape matches TuitionApplicant_DiarisePupilModel.
''' </summary>
Public Class TuitionApplicant_RediarisePupilModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor"
  Public Sub New()
    MyBase.New

    'Default all property values...
    _NoOfDiaryRecordsAdded = 0
  End Sub
#End Region

#Region "Properties"

  Private _NoOfDiaryRecordsAdded As Integer
  <System.Runtime.Serialization.DataMember()>
  Public Property NoOfDiaryRecordsAdded() As Integer
    Get
      Return Me._NoOfDiaryRecordsAdded
    End Get
    Set(ByVal value As Integer)
      Me._NoOfDiaryRecordsAdded = value
    End Set
  End Property

#End Region

End Class
