''' <summary>
''' Carries one Integer return code, which is 0 on construction; the setter overwrites it with any
''' value unchecked, and the class adds no other state.
''' </summary>
Public Class TuitionApplicant_ProcessWaitingListUpdateModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor"
  Public Sub New()
    MyBase.New

    'Default all property values...
    _ReturnCode = 0
  End Sub
#End Region

#Region "Properties"

  Private _ReturnCode As Integer
  <System.Runtime.Serialization.DataMember()>
  Public Property ReturnCode() As Integer
    Get
      Return Me._ReturnCode
    End Get
    Set(ByVal value As Integer)
      Me._ReturnCode = value
    End Set
  End Property

#End Region

End Class
