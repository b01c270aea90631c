' Wraps a single Integer Result in a read/write DataMember property that starts at 0 and stores
' any value unchecked.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_UpdatePupilOffsetModel
    Inherits ListBaseModel

#Region "Private Variables"
    Private _Result As Integer = 0
#End Region

#Region "Properties"
    <DataMember()>
    Public Property Result As Integer
        Get
            Return _Result
        End Get
        Set(value As Integer)
            _Result = value
        End Set
    End Property

#End Region
End Class
