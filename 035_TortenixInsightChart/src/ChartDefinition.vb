''' <summary>
''' Holds one chart choice: its key, group, name, chart type and description. These are set once in
''' the constructor and exposed only through read-only properties. The key also names the chart's
''' icon, which is loaded from an embedded resource on each read.
''' </summary>
Public Class ChartDefinition

    Public Sub New(ByVal ChartKey As String,
                                  ByVal ChartGroup As String,
                                  ByVal ChartName As String,
                                  ByVal ChartType As Infragistics.UltraChart.Shared.Styles.ChartType,
                                  ByVal ChartDescription As String)

        m_ChartKey = ChartKey
        m_ChartName = ChartName
        m_ChartDescription = ChartDescription
        m_ChartType = ChartType
        m_ChartGroup = ChartGroup

    End Sub

#Region " Chart Icon "

    Public ReadOnly Property ChartIcon() As Image
        Get
            Try
                ' The resource name is built from this type's namespace and the key, so key "Pie"
                ' in namespace N looks up "N.Pie.png". A new Bitmap is created on every call.
                Return New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType().Namespace & "." & m_ChartKey & ".png"))
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

#End Region

#Region " Chart Name "

    Private m_ChartKey As String
    Public ReadOnly Property ChartKey() As String
        Get
            Return m_ChartKey
        End Get
    End Property

    Private m_ChartName As String
    Public ReadOnly Property ChartName() As String
        Get
            Return m_ChartName
        End Get
    End Property

#End Region

#Region " Chart Description "

    Private m_ChartDescription As String
    Public ReadOnly Property ChartDescription() As String
        Get
            Return m_ChartDescription
        End Get
    End Property

#End Region

#Region " Chart Group "

    Private m_ChartGroup As String
    Public ReadOnly Property ChartGroup() As String
        Get
            Return m_ChartGroup
        End Get
    End Property

#End Region

#Region " Chart Type "

    ''' <summary>
    ''' The 0 default is always replaced by the constructor's argument.
    ''' </summary>
    Private m_ChartType As Infragistics.UltraChart.Shared.Styles.ChartType = 0
    Public ReadOnly Property ChartType() As Infragistics.UltraChart.Shared.Styles.ChartType
        Get
            Return m_ChartType
        End Get
    End Property

#End Region

End Class
