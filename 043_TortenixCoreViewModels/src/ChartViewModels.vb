''' <summary>
''' Holds the settings of one chart series. Each setter raises its notification only when
''' ChangePropertyValue reports a change, so assigning the current value again raises nothing.
''' </summary>
Partial Public Class SeriesViewModel
    Inherits BaseViewModel

    ''' <summary>
    ''' The string passed to RaisePropertyChanged in each setter is a literal, so renaming a
    ''' property means editing that string too, or listeners will be told about a name that no
    ''' longer exists.
    ''' </summary>
    Private m_Type As TortenixCoreEnums.SeriesType
    Public Property Type As TortenixCoreEnums.SeriesType
        Get
            Return m_Type
        End Get
        Set(value As TortenixCoreEnums.SeriesType)
            If ChangePropertyValue(m_Type, value) Then
                RaisePropertyChanged("Type")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Source is held as a plain IEnumerable, so any sequence type can be assigned; whether a
    ''' different collection with the same contents counts as a change is decided by
    ''' ChangePropertyValue.
    ''' </summary>
    Private m_Source As IEnumerable
    Public Property Source As IEnumerable
        Get
            Return m_Source
        End Get
        Set(value As IEnumerable)
            If ChangePropertyValue(m_Source, value) Then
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
            If ChangePropertyValue(m_XPath, value) Then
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
            If ChangePropertyValue(m_YPath, value) Then
                RaisePropertyChanged("YPath")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The backing field is named m_TitlePath but stores the Title value itself, and the
    ''' notification uses "Title", the property name, not the field name.
    ''' </summary>
    Private m_TitlePath As String
    Public Property Title As String
        Get
            Return m_TitlePath
        End Get
        Set(value As String)
            If ChangePropertyValue(m_TitlePath, value) Then
                RaisePropertyChanged("Title")
            End If
        End Set
    End Property

End Class

''' <summary>
''' Axis counterpart of SeriesViewModel. It follows the same change-only notification rule but
''' has no Type or Title.
''' </summary>
Partial Public Class AxisViewModel
    Inherits BaseViewModel

    ''' <summary>
    ''' These three properties repeat the SeriesViewModel versions line for line rather than sharing
    ''' them, so any change to the Source, XPath or YPath handling has to be made in both classes.
    ''' </summary>
    Private m_Source As IEnumerable
    Public Property Source As IEnumerable
        Get
            Return m_Source
        End Get
        Set(value As IEnumerable)
            If ChangePropertyValue(m_Source, value) Then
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
            If ChangePropertyValue(m_XPath, value) Then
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
            If ChangePropertyValue(m_YPath, value) Then
                RaisePropertyChanged("YPath")
            End If
        End Set
    End Property
End Class
