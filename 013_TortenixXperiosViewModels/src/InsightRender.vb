' Holds the output of rendering as plain data: a document with a first page number and a shared
' list of pages, plus image, label and line objects that inherit position, rotation angle and
' opacity from InsightRenderObject. Most members only store what a caller assigns; the rest
' compute their value on each read. An image keeps only a name and a loader delegate. ImageStream
' calls that loader every time it is read, so both the name and the loader must be set first. A
' label derives two visibility flags and its inner border path markup from its four border
' settings and its width and height.
Option Explicit On
Option Strict On

#Region " Insight Render Base "

' Base class to support common methods for all rendered objects
Public Class InsightRenderBase

    Public Sub New()

    End Sub

End Class


#End Region

#Region " Insight Render Document "

''' <summary>
''' Container for a rendered document; its pages live in a list that callers fill directly rather
''' than through methods of this class.
''' </summary>
Public Class InsightRenderDocument

    Public Sub New()
    End Sub


#Region " Enumerations "

#End Region

#Region " Instance Variables "

    Private m_ReportSourceDescription As String
    ''' <summary>
    ''' Starts at 1 and is kept separately from Pages, so changing it does not alter the zero-based
    ''' list indices.
    ''' </summary>
    Private m_FirstPageNo As Integer = 1

#End Region

#Region " Interfaces "

    ''' <summary>
    ''' Protected Friend limits reading and writing to this assembly and to derived classes.
    ''' </summary>
    Protected Friend Property ReportSourceDescription() As String
        Get
            Return m_ReportSourceDescription
        End Get
        Set(ByVal value As String)
            m_ReportSourceDescription = value
        End Set
    End Property

    ''' <summary>
    ''' No range check is made, so 0 or negative values are stored as given.
    ''' </summary>
    Public Property FirstPageNo() As Integer
        Get
            Return m_FirstPageNo
        End Get
        Set(ByVal value As Integer)
            m_FirstPageNo = value
        End Set
    End Property

    ''' <summary>
    ''' Created once with the document; because Pages has no setter, every caller receives this same
    ''' list and adds or removes pages through it.
    ''' </summary>
    Private m_Pages As New List(Of InsightRenderPage)
    Public ReadOnly Property Pages() As List(Of InsightRenderPage)
        Get
            Return m_Pages
        End Get
    End Property

#End Region

End Class

#End Region

#Region " Insight Incort Image"

''' <summary>
''' Class to hold an image that is rendered
''' </summary>
Public Class InsightRenderImage
    Inherits InsightRenderObject

    ''' <summary>
    ''' Fields keep their type defaults, so ImageStream fails until both ImageName and
    ''' GetImageAction are assigned.
    ''' </summary>
    Public Sub New()
        ' Constructor
    End Sub

#Region " Instance Variables "
    ''' <summary>
    ''' Image size as Short values; ImageStream does not use them, so the bytes returned are never
    ''' scaled to match.
    ''' </summary>
    Private m_Height As Short
    Private m_Width As Short
    Private m_ImageName As String
    ''' <summary>
    ''' Loader that turns an image name into its bytes; storing the delegate instead of the bytes
    ''' defers loading until ImageStream is read.
    ''' </summary>
    Private _GetImageAction As Func(Of String, Byte())

#End Region

#Region " Interfaces "
    Public Property Height() As Short
        Get
            Return m_Height
        End Get
        Set(ByVal vHeight As Short)
            m_Height = vHeight
        End Set
    End Property

    Public Property Width() As Short
        Get
            Return m_Width
        End Get
        Set(ByVal vWidth As Short)
            m_Width = vWidth
        End Set
    End Property

    ''' <summary>
    ''' The key handed to GetImageAction; it is not checked here, so an unknown name reaches the
    ''' loader as is.
    ''' </summary>
    Protected Friend Property ImageName() As String
        Get
            Return m_ImageName
        End Get
        Set(ByVal vImageName As String)
            m_ImageName = vImageName
        End Set
    End Property

    ''' <summary>
    ''' Every read calls the loader again and builds a fresh stream, so repeated reads repeat the
    ''' lookup and each stream belongs to the caller that read it, which should dispose it.
    ''' </summary>
    Public ReadOnly Property ImageStream As IO.MemoryStream
        Get
            ' Throws NullReferenceException when GetImageAction is Nothing, and the next line
            ' throws the same when the loader returns Nothing.
            Dim ImageArray As Byte() = GetImageAction.Invoke(ImageName)
            ' This MemoryStream constructor wraps the array without copying it and cannot grow;
            ' offset 0 with the full length exposes every byte.
            Return New IO.MemoryStream(ImageArray, 0, ImageArray.Length)
        End Get
    End Property

    ''' <summary>
    ''' Public, so any caller may swap the loader; later ImageStream reads use whichever delegate is
    ''' current at that moment.
    ''' </summary>
    Public Property GetImageAction() As Func(Of String, Byte())
        Get
            Return _GetImageAction
        End Get
        Set(value As Func(Of String, Byte()))
            _GetImageAction = value
        End Set
    End Property

#End Region

End Class


#End Region

#Region " Insight Render Label "

''' <summary>
''' Class to hold a label that is rendered
''' </summary>
Public Class InsightRenderLabel
    Inherits InsightRenderObject

    ''' <summary>
    ''' Fields keep their type defaults: strings are Nothing, numbers are 0 and each enum holds its
    ''' zero value.
    ''' </summary>
    Public Sub New()
        ' Constructor
    End Sub

#Region " Instance Variables "

    Private m_Text As String
    Private m_TextAlignment As TortenixCoreEnums.TextAlignmentEnum

    Private m_FontFamilyName As String
    Private m_FontStyle As TortenixCoreEnums.FontStyleEnum
    Private m_FontWeight As TortenixCoreEnums.FontWeightEnum
    Private m_FontSize As Single
    Private m_TextDecoration As TextDecorationEnum

    Private m_Background As String
    Private m_Foreground As String
    Private m_MultiLine As Boolean

    Private m_TopBorder As BorderTypeEnum
    Private m_BottomBorder As BorderTypeEnum
    Private m_LeftBorder As BorderTypeEnum
    Private m_RightBorder As BorderTypeEnum
    Private m_BorderStroke As String
    ''' <summary>
    ''' Double, unlike the Byte StrokeThickness of InsightRenderLine, so fractional thicknesses are
    ''' kept.
    ''' </summary>
    Private m_BorderStrokeThickness As Double

    ''' <summary>
    ''' Width and Height feed InnerBorderPath; as Short they stay within -32768 to 32767.
    ''' </summary>
    Private m_Height As Short
    Private m_Width As Short

    Public Property Height() As Short
        Get
            Return m_Height
        End Get
        Set(ByVal vHeight As Short)
            m_Height = vHeight
        End Set
    End Property

    Public Property Width() As Short
        Get
            Return m_Width
        End Get
        Set(ByVal vWidth As Short)
            m_Width = vWidth
        End Set
    End Property


    Public Property TopBorder() As BorderTypeEnum
        Get
            Return m_TopBorder
        End Get
        Set(ByVal vTopBorder As BorderTypeEnum)
            m_TopBorder = vTopBorder
        End Set
    End Property

    Public Property BottomBorder() As BorderTypeEnum
        Get
            Return m_BottomBorder
        End Get
        Set(ByVal vBottomBorder As BorderTypeEnum)
            m_BottomBorder = vBottomBorder
        End Set
    End Property

    Public Property LeftBorder() As BorderTypeEnum
        Get
            Return m_LeftBorder
        End Get
        Set(ByVal vLeftBorder As BorderTypeEnum)
            m_LeftBorder = vLeftBorder
        End Set
    End Property

    Public Property RightBorder() As BorderTypeEnum
        Get
            Return m_RightBorder
        End Get
        Set(ByVal vRightBorder As BorderTypeEnum)
            m_RightBorder = vRightBorder
        End Set
    End Property

    Public Property BorderStroke() As String
        Get
            Return m_BorderStroke
        End Get
        Set(ByVal vBorderStroke As String)
            m_BorderStroke = vBorderStroke
        End Set
    End Property

    Public Property BorderStrokeThickness() As Double
        Get
            Return m_BorderStrokeThickness
        End Get
        Set(ByVal value As Double)
            m_BorderStrokeThickness = value
        End Set
    End Property

    Public Property Text() As String

        ' Gets or sets the text to display on the Image.
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
        End Set
    End Property
    Public Property TextAlignment() As TortenixCoreEnums.TextAlignmentEnum
        Get
            Return m_TextAlignment
        End Get
        Set(ByVal value As TortenixCoreEnums.TextAlignmentEnum)
            m_TextAlignment = value
        End Set
    End Property

    Public Property FontFamilyName As String
        ' Gets or sets the text FontFamilyNameName to display on the Image.
        Get
            Return m_FontFamilyName
        End Get
        Set(ByVal value As String)
            m_FontFamilyName = value
        End Set
    End Property

    Public Property FontStyle() As TortenixCoreEnums.FontStyleEnum
        Get
            Return m_FontStyle
        End Get
        Set(ByVal value As TortenixCoreEnums.FontStyleEnum)
            m_FontStyle = value
        End Set
    End Property

    Public Property FontWeight() As TortenixCoreEnums.FontWeightEnum
        Get
            Return m_FontWeight
        End Get
        Set(ByVal value As TortenixCoreEnums.FontWeightEnum)
            m_FontWeight = value
        End Set
    End Property

    Public Property FontSize As Single
        ' Gets or sets the Font Size to display on the Image.
        Get
            Return m_FontSize
        End Get
        Set(ByVal value As Single)
            m_FontSize = value
        End Set
    End Property
    Public Property TextDecoration() As TextDecorationEnum
        Get
            Return m_TextDecoration
        End Get
        Set(ByVal value As TextDecorationEnum)
            m_TextDecoration = value
        End Set
    End Property

    Public Property Background() As String
        Get
            Return m_Background
        End Get
        Set(ByVal value As String)
            m_Background = value
        End Set
    End Property

    Public Property Foreground() As String
        Get
            Return m_Foreground
        End Get
        Set(ByVal value As String)
            m_Foreground = value
        End Set
    End Property

    Public Property [MultiLine]() As Boolean
        Get
            Return m_MultiLine
        End Get
        Set(ByVal value As Boolean)
            m_MultiLine = value
        End Set
    End Property
    ''' <summary>
    ''' True when at least one side is DoubleLine. A side with any other type besides None leaves
    ''' this false while InnerBorderPathVisible becomes true. Or evaluates all four comparisons,
    ''' which has no side effects here.
    ''' </summary>
    Public ReadOnly Property OuterBorderPathVisible As Boolean
        Get
            If Me.TopBorder = BorderTypeEnum.DoubleLine Or
                Me.RightBorder = BorderTypeEnum.DoubleLine Or
                Me.BottomBorder = BorderTypeEnum.DoubleLine Or
                Me.LeftBorder = BorderTypeEnum.DoubleLine Then

                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Tests the same condition that decides whether InnerBorderPath emits any side, so a false
    ''' result matches a path made only of separating spaces.
    ''' </summary>
    Public ReadOnly Property InnerBorderPathVisible As Boolean
        Get
            If Me.TopBorder <> BorderTypeEnum.None Or
                Me.RightBorder <> BorderTypeEnum.None Or
                Me.BottomBorder <> BorderTypeEnum.None Or
                Me.LeftBorder <> BorderTypeEnum.None Then

                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Geometry string xaml for outer border on design
    ''' </summary>
    Public ReadOnly Property OuterBorderPath() As String
        Get
            ' Returns the same markup whatever the size or border settings: two horizontal
            ' segments from x 0 to x 50, one at y 0 and one at y 30.
            Return "M0,0 L 50,0.00 M0,30 L50,30"
        End Get
    End Property

    Public ReadOnly Property InnerBorderPath() As String
        Get


            ' Builds path markup with one move-and-line per side that is not None, in the
            ' order top, right, bottom, left. Border types other than None do not change the
            ' shape. The right edge sits at Width + 2 and the bottom edge at Height + 2. A
            ' side starts at 0 when its left or top neighbour exists, otherwise at 1. It ends
            ' at Width + 2 or Height + 2 when its right or bottom neighbour exists, so the
            ' corners meet, otherwise at Width or Height, plus one when its left or top
            ' neighbour exists. Width 100 and Height 20 with all four sides gives "M0,0
            ' L102,0 M102,0 L102,22 M0,22 L102,22 M0,0 L0,22". With only the top side it
            ' gives "M1,0 L100,0". The additions are done in Integer, so a Width of 32767
            ' still formats.
            Dim TopPath As String = ""
            ' Sides that stay empty strings still contribute their separator in the final
            ' concatenation.
            Dim LeftPath As String = ""
            Dim RightPath As String = ""
            Dim BottomPath As String = ""

            If Me.TopBorder <> BorderTypeEnum.None Then

                If Me.LeftBorder <> BorderTypeEnum.None And Me.RightBorder <> BorderTypeEnum.None Then
                    TopPath = String.Format("M0,0 L{0},0",
                                            Me.Width + 2)
                ElseIf Me.LeftBorder <> BorderTypeEnum.None Then
                    TopPath = String.Format("M0,0 L{0},0",
                                            Me.Width + 1)
                ElseIf Me.RightBorder <> BorderTypeEnum.None Then
                    TopPath = String.Format("M1,0 L{0},0",
                                            Me.Width + 2)
                Else
                    TopPath = String.Format("M1,0 L{0},0",
                                            Me.Width)
                End If

            End If

            ' Every bottom branch draws at y = Height + 2; only the x start and end depend on the
            ' left and right sides.
            If Me.BottomBorder <> BorderTypeEnum.None Then

                If Me.LeftBorder <> BorderTypeEnum.None And Me.RightBorder <> BorderTypeEnum.None Then
                    BottomPath = String.Format("M0,{0} L{1},{0}",
                                                Me.Height + 2,
                                                Me.Width + 2)
                ElseIf Me.LeftBorder <> BorderTypeEnum.None Then
                    BottomPath = String.Format("M0,{0} L{1},{0}",
                                                Me.Height + 2,
                                                Me.Width + 1)
                ElseIf Me.RightBorder <> BorderTypeEnum.None Then
                    BottomPath = String.Format("M1,{0} L{1},{0}",
                                                Me.Height + 2,
                                                Me.Width + 2)
                Else
                    BottomPath = String.Format("M1,{0} L{1},{0}",
                                                Me.Height + 2,
                                                Me.Width)
                End If

            End If

            ' Every left branch draws at x = 0; only the vertical start and end depend on the top
            ' and bottom sides.
            If Me.LeftBorder <> BorderTypeEnum.None Then

                If Me.TopBorder <> BorderTypeEnum.None And Me.BottomBorder <> BorderTypeEnum.None Then
                    LeftPath = String.Format("M0,0 L0,{0}",
                                             Me.Height + 2)
                ElseIf Me.TopBorder <> BorderTypeEnum.None Then
                    LeftPath = String.Format("M0,0 L0,{0}",
                                             Me.Height + 1)
                ElseIf Me.BottomBorder <> BorderTypeEnum.None Then
                    LeftPath = String.Format("M0,1 L0,{0}",
                                             Me.Height + 2)
                Else
                    LeftPath = String.Format("M0,1 L0,{0}",
                                             Me.Height)
                End If

            End If

            ' Every right branch draws at x = Width + 2, mirroring the left side at 0, so with
            ' Width 100 the right edge sits at x 102.
            If Me.RightBorder <> BorderTypeEnum.None Then

                If Me.TopBorder <> BorderTypeEnum.None And Me.BottomBorder <> BorderTypeEnum.None Then
                    RightPath = String.Format("M{0},0 L{0},{1}",
                                              Me.Width + 2,
                                              Me.Height + 2)
                ElseIf Me.TopBorder <> BorderTypeEnum.None Then
                    RightPath = String.Format("M{0},0 L{0},{1}",
                                              Me.Width + 2,
                                              Me.Height + 1)
                ElseIf Me.BottomBorder <> BorderTypeEnum.None Then
                    RightPath = String.Format("M{0},1 L{0},{1}",
                                              Me.Width + 2,
                                              Me.Height + 2)
                Else
                    RightPath = String.Format("M{0},1 L{0},{1}",
                                              Me.Width + 2,
                                              Me.Height)
                End If
            End If

            ' Empty sides keep their separators, so a top side alone gives "M1,0 L100,0" followed
            ' by three spaces, and no sides at all gives three spaces alone.
            Return TopPath & " " & RightPath & " " & BottomPath & " " & LeftPath

        End Get

    End Property


#End Region

End Class

#End Region

#Region " Insight Render Line "

''' <summary>
''' Class to hold a line that is rendered
''' </summary>
Public Class InsightRenderLine
    Inherits InsightRenderObject

    Public Sub New()
        ' Constructor
    End Sub

#Region " Instance Variables "
    ''' <summary>
    ''' Stroke is held as text and is not parsed or checked here.
    ''' </summary>
    Private m_Stroke As String
    ''' <summary>
    ''' Byte limits thickness to whole values from 0 to 255; with Option Strict On a caller must
    ''' convert explicitly, and CByte throws OverflowException for larger values.
    ''' </summary>
    Private m_StrokeThickness As Byte
    ''' <summary>
    ''' Start point (X1, Y1) and end point (X2, Y2) as Short values; nothing orders them, so X2 may
    ''' be less than X1.
    ''' </summary>
    Private m_x1 As Short
    Private m_y1 As Short
    Private m_x2 As Short
    Private m_y2 As Short

#End Region

#Region " Interfaces "
    Public Property X1() As Short
        Get
            Return m_x1
        End Get
        Set(ByVal value As Short)
            m_x1 = value
        End Set
    End Property

    Public Property X2() As Short
        Get
            Return m_x2
        End Get
        Set(ByVal value As Short)
            m_x2 = value
        End Set
    End Property

    Public Property Y1() As Short
        Get
            Return m_y1
        End Get
        Set(ByVal value As Short)
            m_y1 = value
        End Set
    End Property

    Public Property Y2() As Short
        Get
            Return m_y2
        End Get
        Set(ByVal value As Short)
            m_y2 = value
        End Set
    End Property

    Public Property Stroke() As String
        Get
            Return m_Stroke
        End Get
        Set(ByVal value As String)
            m_Stroke = value
        End Set
    End Property

    Public Property StrokeThickness() As Byte
        Get
            Return m_StrokeThickness
        End Get
        Set(ByVal value As Byte)
            m_StrokeThickness = value
        End Set
    End Property

#End Region

End Class


#End Region

#Region " Insight Render Object"

''' <summary>
''' Class to hold general attributes common to all renderer objects
''' </summary>
Public Class InsightRenderObject

    ''' <summary>
    ''' Runs before the body of each derived constructor, since their Sub New bodies call it
    ''' implicitly.
    ''' </summary>
    Public Sub New()

        ' Constructor
    End Sub

#Region " Instance Variables "
    ''' <summary>
    ''' Not initialised, so a new object has Opacity 0 until a caller sets it; no range is enforced
    ''' on later values.
    ''' </summary>
    Private m_Opacity As Double

    ''' <summary>
    ''' Top and Left are Short, so positions are whole values within -32768 to 32767.
    ''' </summary>
    Private m_Top As Short
    Private m_Left As Short
    ''' <summary>
    ''' Short holds only whole values, so a fractional angle cannot be stored.
    ''' </summary>
    Private m_Angle As Short

#End Region

#Region " Interfaces "


    Public Property Opacity() As Double
        Get
            Return m_Opacity
        End Get
        Set(ByVal value As Double)
            m_Opacity = value
        End Set
    End Property

    Public Property Top() As Short
        Get
            Return m_Top
        End Get
        Set(ByVal vTop As Short)
            m_Top = vTop
        End Set
    End Property

    Public Property Left() As Short
        Get
            Return m_Left
        End Get
        Set(ByVal vLeft As Short)
            m_Left = vLeft
        End Set
    End Property

    ''' <summary>
    ''' Rotation Angle
    ''' </summary>
    Public Property Angle() As Short
        Get
            Return m_Angle
        End Get
        Set(ByVal vAngle As Short)
            m_Angle = vAngle
        End Set
    End Property
#End Region

End Class

#End Region
