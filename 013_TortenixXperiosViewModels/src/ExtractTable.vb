''' <summary>
''' View model for one table, holding its name, a description and the Guids of its child tables.
''' Every setter passes the new value to the inherited ChangePropertyValue. It raises
''' PropertyChanged for that property only when that call returns True.
''' </summary>
Public Class ExtractTable
    Inherits BaseViewModel

#Region "Private Members"
    Private m_TableName As String
    Private m_TableDsc As String
    ''' <summary>
    ''' The setter raises "ChildTables" only when the whole list is assigned. Adding to or removing
    ''' from the list itself raises nothing from this class.
    ''' </summary>
    Private m_ChildTables As IList(Of Guid)
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The Name of the Table
    ''' </summary>
    Public Property TableName As String
        Get
            Return m_TableName
        End Get
        Set(value As String)
            ' The literal passed to RaisePropertyChanged must match the property name exactly, or
            ' bound listeners will not react.
            If Me.ChangePropertyValue(m_TableName, value, "") Then
                Me.RaisePropertyChanged("TableName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A description of the table contents
    ''' </summary>
    Public Property TableDsc As String
        Get
            Return m_TableDsc
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(m_TableDsc, value, "") Then
                Me.RaisePropertyChanged("TableDsc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A list of Child tables
    ''' </summary>
    Public Property ChildTables As IList(Of Guid)
        Get
            Return m_ChildTables
        End Get
        Set(value As IList(Of Guid))
            If Me.ChangePropertyValue(m_ChildTables, value, "") Then
                Me.RaisePropertyChanged("ChildTables")
            End If
        End Set
    End Property

#End Region

#Region "Public Constructors"

#End Region

End Class
