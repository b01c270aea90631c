' Holds the data for one chart series: its type, an enumerable Source, XPath and YPath strings,
' and a title. Each setter passes its backing field to ChangePropertyValue and raises
' PropertyChanged for its own property name only when that call returns True.
Imports Tortenix.Xperios.Core

''' <summary>
''' Inherits BaseViewModel for ChangePropertyValue and RaisePropertyChanged, which every setter here
''' relies on.
''' </summary>
Public Class SeriesViewModel
    Inherits BaseViewModel

    ''' <summary>
    ''' The series type comes from TortenixCoreEnums.SeriesType in the Core library, not from the
    ''' enums in this project.
    ''' </summary>
    Private m_Type As TortenixCoreEnums.SeriesType
    Public Property Type As TortenixCoreEnums.SeriesType
        Get
            Return m_Type
        End Get
        Set(value As TortenixCoreEnums.SeriesType)
            If Me.ChangePropertyValue(Of TortenixCoreEnums.SeriesType)(m_Type, value, "") Then
                RaisePropertyChanged("Type")
            End If
        End Set
    End Property

    Private m_Source As IEnumerable
    Public Property Source As IEnumerable
        Get
            Return m_Source
        End Get
        Set(value As IEnumerable)
            If Me.ChangePropertyValue(Of IEnumerable)(m_Source, value, "") Then
                RaisePropertyChanged("Source")
            End If
        End Set
    End Property

    Private m_XPath As String
    Public Property XPath As String
        Get
            Return m_XPath
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_XPath, value, "") Then
                RaisePropertyChanged("XPath")
            End If
        End Set
    End Property

    Private m_YPath As String
    Public Property YPath As String
        Get
            Return m_YPath
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_YPath, value, "") Then
                RaisePropertyChanged("YPath")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The field m_TitlePath backs the Title property, and notifications use the name Title, so
    ''' bindings must target Title.
    ''' </summary>
    Private m_TitlePath As String
    Public Property Title As String
        Get
            Return m_TitlePath
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_TitlePath, value, "") Then
                RaisePropertyChanged("Title")
            End If
        End Set
    End Property

End Class
