' Holds a table name, a message and a completion flag for a view to bind to. Each setter stores
' the value through ChangePropertyValue and raises PropertyChanged only when that call returns
' True.
Imports Tortenix.Core.ViewModels

Public Class SyncProgressViewModel
    Inherits BaseViewModel

    Private m_TableName As String

    Public Property TableName As String
        Get
            Return m_TableName
        End Get
        Set
            ' The string passed must match the property name, because bindings listen for that
            ' exact name.
            If ChangePropertyValue(m_TableName, Value) Then
                RaisePropertyChanged("TableName")
            End If
        End Set
    End Property

    Private m_Msg As String

    Public Property Msg As String
        Get
            Return m_Msg
        End Get
        Set
            If ChangePropertyValue(m_Msg, Value) Then
                RaisePropertyChanged("Msg")
            End If
        End Set
    End Property

    Private m_Complete As Boolean

    Public Property Complete As Boolean
        Get
            Return m_Complete
        End Get
        Set
            If ChangePropertyValue(m_Complete, Value) Then
                RaisePropertyChanged("Complete")
            End If
        End Set
    End Property

End Class
