' Holds an integer error number and a text error message as DataMember properties. The constructor
' starts them at zero and an empty string, and the properties store and return values unchanged.
Imports System.Runtime.Serialization

Public Class ActivityPlan_DeleteLessonModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor(s)"

    Public Sub New()
        _ErrorNumber = 0
        _ErrorMessage = ""
    End Sub

#End Region

#Region "Property Declarations"

    ''' <summary>
    ''' Nothing in this class gives meaning to a nonzero number or checks it against the message;
    ''' both are kept exactly as set.
    ''' </summary>
    Private _ErrorNumber As Integer
    <DataMember()>
    Public Property ErrorNumber As Integer
        Get
            Return Me._ErrorNumber
        End Get
        Set(ByVal value As Integer)
            Me._ErrorNumber = value
        End Set
    End Property

    Private _ErrorMessage As String
    <DataMember()>
    Public Property ErrorMessage As String
        Get
            Return Me._ErrorMessage
        End Get
        Set(ByVal value As String)
            Me._ErrorMessage = value
        End Set
    End Property

#End Region

End Class
