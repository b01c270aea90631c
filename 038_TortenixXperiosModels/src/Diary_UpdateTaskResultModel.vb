' Holds an ErrorNumber and ErrorMessage as plain read/write DataMember properties starting at 0
' and an empty string, so an unset instance never returns Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_UpdateTaskResultModel
    Inherits ListBaseModel

#Region "Private Variables"
    Private _ErrorNumber As Integer = 0
    Private _ErrorMessage As String = ""
#End Region

#Region "Properties"
    <DataMember()>
    Public Property ErrorNumber As Integer
        Get
            Return _ErrorNumber
        End Get
        Set(value As Integer)
            _ErrorNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Any string, Nothing included, is stored as given.
    ''' </summary>
    <DataMember()>
    Public Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
        Set(value As String)
            _ErrorMessage = value
        End Set
    End Property

#End Region
End Class
