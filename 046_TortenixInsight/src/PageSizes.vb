' Builds, on first use, a shared dictionary of named page sizes keyed by strings such as
' "PageSize_A4". Each entry holds a display name, a text description, and a width and height in
' pixels at 96 dpi. The nested definition class is read-only after construction and converts its
' pixel sizes back to centimetres. GetPageSizes returns the dictionary's keys, not the display
' names, as a new list.
Imports System.Collections.Generic

Public Class PageSizes

    Public Class PageSizeDefinition
        Private m_PageSize As String
        Private m_PageSizeDescription As String
        Private m_PageWidth As Integer
        Private m_PageHeight As Integer

        Public ReadOnly Property PageSize() As String
            Get
                Return m_PageSize
            End Get
        End Property

        Public ReadOnly Property PageSizeDescription() As String
            Get
                Return m_PageSizeDescription
            End Get
        End Property

        Public ReadOnly Property PageWidth() As Integer
            Get
                Return m_PageWidth
            End Get
        End Property

        Public ReadOnly Property PageHeight() As Integer
            Get
                Return m_PageHeight
            End Get
        End Property

        ''' <summary>
        ''' convert pixel (ie screen resolution at 96dpi) to cm
        ''' </summary>
        Public ReadOnly Property PageWidthInCM() As Double
            Get
                ' The / operator gives a Double, so nothing is truncated: A4 width 793 / 96 =
                ' 8.2604 inches, times 2.54 gives about 20.98 cm.
                Return m_PageWidth / 96 * 2.54
            End Get
        End Property

        ''' <summary>
        ''' convert pixel (ie screen resolution at 96dpi) to cm
        ''' </summary>
        Public ReadOnly Property PageHeightInCM() As Double
            Get
                ' A4 height 1122 / 96 = 11.6875 inches, times 2.54 gives about 29.69 cm.
                Return m_PageHeight / 96 * 2.54
            End Get
        End Property

        ''' <summary>
        ''' Values are stored as given with no checks, so zero sizes are accepted, as the Custom
        ''' entry shows.
        ''' </summary>
        Public Sub New(ByVal PageSize As String, ByVal PageSizeDescription As String, ByVal PageWidth As Integer, ByVal PageHeight As Integer)
            Me.m_PageSize = PageSize
            Me.m_PageSizeDescription = PageSizeDescription
            Me.m_PageWidth = PageWidth
            Me.m_PageHeight = PageHeight
        End Sub
    End Class

    Public Shared ReadOnly Property PageSizeDefinitions() As Dictionary(Of String, PageSizeDefinition)
        Get
            ' The dictionary is filled only on the first read. Later reads return the same
            ' instance, so any change a caller makes to it persists.
            If m_PageSizeDefinitions Is Nothing Then
                ' Pixel sizes are centimetres times 37.7953 (96 / 2.54), brought to whole pixels.
                ' For example, A4 is 21 cm = 793.7 and is stored as 793, while the label's 2.9 cm
                ' = 109.6 and is stored as 110. Dictionary.Add throws on a duplicate key.
                m_PageSizeDefinitions = New Dictionary(Of String, PageSizeDefinition)()

                ' Letter   8.5 " x 11 "   215,9 mm x 279,4 mm   21,59 cm x 27,94 cm
                m_PageSizeDefinitions.Add("PageSize_Letter", New PageSizeDefinition("Letter", "21.59cm x 27.94cm", 816, 1056))

                ' A3      29,7 cm x 42 cm 297 mm x 420 mm
                m_PageSizeDefinitions.Add("PageSize_A3", New PageSizeDefinition("A3", "29.7cm x 42cm", 1122, 1587))

                ' A4       21 cm x 29,7 cm 210 mm x 297 mm
                m_PageSizeDefinitions.Add("PageSize_A4", New PageSizeDefinition("A4", "21cm x 29.7cm", 793, 1122))

                ' A5      14,9 cm x 21 cm 148 mm x 210 mm
                m_PageSizeDefinitions.Add("PageSize_A5", New PageSizeDefinition("A5", "14.9cm x 21cm", 559, 793))

                'Label 80x29mm / 8cm x 2.9cm     1 cm = 37.7953px (96dpi)
                m_PageSizeDefinitions.Add("PageSize_Label80x29", New PageSizeDefinition("Label 80x29", "8cm x 2.9cm", 302, 110))

                'Label 65x25mm / 6.5cm x 2.5cm
                m_PageSizeDefinitions.Add("PageSize_Label65x25", New PageSizeDefinition("Label 65x25", "6.5cm x 2.5cm", 246, 94))

                ' Custom has zero width and height, so its centimetre properties also return 0.
                m_PageSizeDefinitions.Add("PageSize_Custom", New PageSizeDefinition("Custom", "Custom", 0, 0))

            End If
            Return m_PageSizeDefinitions
        End Get
    End Property

    ''' <summary>
    ''' This is Nothing until PageSizeDefinitions is first read.
    ''' </summary>
    Private Shared m_PageSizeDefinitions As Dictionary(Of String, PageSizeDefinition)

    Public Shared Function GetPageSizes() As List(Of String)
        Dim l_PageSizeList As List(Of String) = New List(Of String)

        ' The keys are copied, so changing the returned list does not alter the dictionary.
        For Each PageSize As String In PageSizeDefinitions.Keys
            l_PageSizeList.Add(PageSize)
        Next

        Return l_PageSizeList

    End Function

End Class
