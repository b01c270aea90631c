''' <summary>
''' Carries an error number and an error message as one serializable result. They start at 0 and a
''' zero-length string, each setter stores whatever it is given, and neither field is derived from
''' the other.
''' </summary>
Public Class TuitionApplicant_RemoveApplicantWithIntegrityModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor"
  Public Sub New()
    MyBase.New

    'Default all property values...
    _ErrorNumber = 0
    _ErrorMessage = ""
  End Sub
#End Region

#Region "Properties"

  Private _ErrorNumber As Integer
  <System.Runtime.Serialization.DataMember()>
  Public Property ErrorNumber() As Integer
    Get
      Return Me._ErrorNumber
    End Get
    Set(ByVal value As Integer)
      Me._ErrorNumber = value
    End Set
  End Property

  Private _ErrorMessage As String
  <System.Runtime.Serialization.DataMember()>
  Public Property ErrorMessage() As String
    Get
      Return Me._ErrorMessage
    End Get
    Set(ByVal value As String)
      Me._ErrorMessage = value
    End Set
  End Property

#End Region

End Class
