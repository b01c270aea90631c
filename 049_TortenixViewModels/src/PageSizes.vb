''' <summary>
''' Holds a fixed table of named page sizes, keyed by an identifier string. Each entry gives a
''' display name, a description, and a width and height in pixels at 96 dpi. The shared dictionary
''' is built on first read of PageSizeDefinitions, and GetPageSizes copies its keys into a new list.
''' PageSizeDefinition is a read-only holder whose centimetre properties convert the stored pixels
''' back.
''' </summary>
Public Class PageSizes

    Private Shared m_PageSizeDefinitions As Dictionary(Of String, PageSizeDefinition)
    Public Shared ReadOnly Property PageSizeDefinitions() As Dictionary(Of String, PageSizeDefinition)
        Get
            ' The dictionary is built only on first access. Later reads return the same instance,
            ' so entries a caller adds or removes are seen by every other caller.
            If m_PageSizeDefinitions Is Nothing Then
                m_PageSizeDefinitions = New Dictionary(Of String, PageSizeDefinition)

                ' Pixel sizes are the centimetre sizes at 96 dpi, rounded. For example, the A4
                ' width is 21 / 2.54 * 96 = 793.7, stored as 794.
                m_PageSizeDefinitions.Add("PageSize_A3", New PageSizeDefinition("A3", "29.7cm x 42cm", 1123, 1587))
                m_PageSizeDefinitions.Add("PageSize_A4", New PageSizeDefinition("A4", "21cm x 29.7cm", 794, 1123))
                m_PageSizeDefinitions.Add("PageSize_A5", New PageSizeDefinition("A5", "14.9cm x 21cm", 559, 794))
                m_PageSizeDefinitions.Add("PageSize_Label80x29", New PageSizeDefinition("Label 80x29", "8cm x 2.9cm", 302, 110))
                m_PageSizeDefinitions.Add("PageSize_Label65x25", New PageSizeDefinition("Label 65x25", "6.5cm x 2.5cm", 246, 94))
                ' Custom has zero width and height, so both centimetre properties return 0 for it.
                m_PageSizeDefinitions.Add("PageSize_Custom", New PageSizeDefinition("Custom", "Custom", 0, 0))
            End If

            Return m_PageSizeDefinitions
        End Get
    End Property

    ''' <summary>
    ''' Returns the dictionary keys such as "PageSize_A4", not the PageSize display names. They go
    ''' into a new list that callers may change without touching the table.
    ''' </summary>
    Public Shared Function GetPageSizes() As List(Of String)
        Dim PageSizes As New List(Of String)
        For Each PageSizeID As String In PageSizeDefinitions.Keys
            PageSizes.Add(PageSizeID)
        Next

        Return PageSizes
    End Function

    Public Class PageSizeDefinition
        Private m_PageSize As String
        Public ReadOnly Property PageSize() As String
            Get
                Return m_PageSize
            End Get
        End Property

        Private m_PageSizeDescription As String
        Public ReadOnly Property PageSizeDescription() As String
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
                'assume that the page is at 96 dpi
                Dim InchesWidth As Double = m_PageWidth / 96
                ' For example, the A4 width of 794 / 96 = 8.27 inches, times 2.54 = 21.01 cm,
                ' which differs slightly from the description because of pixel rounding.
                Return InchesWidth * 2.54
            End Get
        End Property

        Public ReadOnly Property PageHeightInCM() As Double
            Get
                'assume that the page is at 96 dpi
                Dim InchesHeight As Double = m_PageHeight / 96
                Return InchesHeight * 2.54
            End Get
        End Property

        Public Sub New(PageSize As String, PageSizeDescription As String, PageWidth As Integer, PageHeight As Integer)
            m_PageSize = PageSize
            m_PageSizeDescription = PageSizeDescription
            m_PageWidth = PageWidth
            m_PageHeight = PageHeight
        End Sub
    End Class

End Class
