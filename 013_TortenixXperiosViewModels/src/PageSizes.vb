''' <summary>
''' Supplies a shared table of named page sizes, built on first use and keyed by strings such as
''' PageSize_A4. Each entry holds a display name, a description, and a width and height in pixels at
''' 96 per inch. GetPageSizes exposes only the keys, and the nested PageSizeDefinition converts the
''' stored pixel sizes back to centimetres.
''' </summary>
Public Class PageSizes

    Private Shared m_PageSizeDefinitions As Dictionary(Of String, PageSizeDefinition)
    Public Shared ReadOnly Property PageSizeDefinitions() As Dictionary(Of String, PageSizeDefinition)
        Get
            ' The table is filled on the first read, and the same instance is returned after that,
            ' so any change a caller makes to it is seen by every later caller.
            If m_PageSizeDefinitions Is Nothing Then
                m_PageSizeDefinitions = New Dictionary(Of String, PageSizeDefinition)
                ' Centimetres become pixels as cm / 2.54 * 96, and the result is then narrowed to
                ' Integer with rounding. For A3, the width is 29.7 / 2.54 * 96 = 1122.5, which
                ' becomes 1123, and the height is 42 / 2.54 * 96 = 1587.4, which becomes 1587.
                m_PageSizeDefinitions.Add("PageSize_A3", New PageSizeDefinition("A3", "29.7cm x 42cm", 29.7 / 2.54 * 96, 42 / 2.54 * 96))
                m_PageSizeDefinitions.Add("PageSize_A4", New PageSizeDefinition("A4", "21cm x 29.7cm", 21 / 2.54 * 96, 29.7 / 2.54 * 96))
                m_PageSizeDefinitions.Add("PageSize_A5", New PageSizeDefinition("A5", "14.9cm x 21cm", 14.8 / 2.54 * 96, 21 / 2.54 * 96))
                m_PageSizeDefinitions.Add("PageSize_Label80x29", New PageSizeDefinition("Label 80x29", "8cm x 2.9cm", 8 / 2.54 * 96, 2.9 / 2.54 * 96))
                m_PageSizeDefinitions.Add("PageSize_Label65x25", New PageSizeDefinition("Label 65x25", "6.5cm x 2.5cm", 6.5 / 2.54 * 96, 2.5 / 2.54 * 96))
                ' The Custom entry carries a width and height of zero.
                m_PageSizeDefinitions.Add("PageSize_Custom", New PageSizeDefinition("Custom", "Custom", 0, 0))
            End If

            Return m_PageSizeDefinitions
        End Get
    End Property

    Public Shared Function GetPageSizes() As List(Of String)
        Dim PageSizes As New List(Of String)
        ' The keys are copied into a new list, so changing the returned list leaves the shared
        ' table unchanged.
        For Each Key As String In PageSizeDefinitions.Keys
            PageSizes.Add(Key)
        Next
        Return PageSizes
    End Function

    Public Class PageSizeDefinition
        Private m_PageSize As String
        Public ReadOnly Property PageSize As String
            Get
                Return m_PageSize
            End Get
        End Property

        Private m_PageSizeDescription As String
        Public ReadOnly Property PageSizeDescription As String
            Get
                Return m_PageSizeDescription
            End Get
        End Property

        Private m_PageWidth As Integer
        Public ReadOnly Property PageWidth() As Integer
            Get
                Return m_PageWidth
            End Get
        End Property

        Private m_PageHeight As Integer
        Public ReadOnly Property PageHeight() As Integer
            Get
                Return m_PageHeight
            End Get
        End Property

        Public ReadOnly Property PageWidthInCM() As Double
            Get
                ' Reverses the pixel conversion starting from the rounded Integer, so the result
                ' is near the source size but not exact: for A4, 794 / 96 * 2.54 = 21.008 cm.
                Return m_PageWidth / 96 * 2.54
            End Get
        End Property

        Public ReadOnly Property PageHeightInCM() As Double
            Get
                Return m_PageHeight / 96 * 2.54
            End Get
        End Property

        Public Sub New(ByVal PageSize As String, ByVal PageSizeDescription As String, ByVal PageWidth As Integer, ByVal PageHeight As Integer)
            m_PageSize = PageSize
            m_PageSizeDescription = PageSizeDescription
            m_PageWidth = PageWidth
            m_PageHeight = PageHeight
        End Sub

    End Class
End Class
