' Describes a text label on a rendered page: its text, alignment, font settings, colours,
' multi-line flag and size, plus a border type for each of the four sides with one shared stroke
' and thickness. The border settings drive two kinds of derived values. Visibility flags say
' whether any side needs an outer (double-line) path or an inner path, and path strings in
' move/line markup give the lines to draw. InnerBorderPath reads Width and Height each time it is
' evaluated, so both must be set before it is read.
Imports Microsoft.VisualBasic
Imports Tortenix.Core.ViewModels

Public Class InsightRenderLabel
  Inherits InsightRenderObject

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

  ''' <summary>
  ''' A side counts as bordered whenever its enum value is non-zero; the inner path and its
  ''' visibility flag test exactly that.
  ''' </summary>
  Private m_TopBorder As BorderTypeEnum
  Private m_BottomBorder As BorderTypeEnum
  Private m_LeftBorder As BorderTypeEnum
  Private m_RightBorder As BorderTypeEnum
  ''' <summary>
  ''' One stroke and one thickness apply to all four sides.
  ''' </summary>
  Private m_BorderStroke As String
  Private m_BorderStrokeThickness As Double

  ''' <summary>
  ''' These sizes place the right and bottom border lines at Width + 2 and Height + 2.
  ''' </summary>
  Private m_Height As Short
  Private m_Width As Short

  Public Property Height() As Short
    Get
      Return m_Height
    End Get
    Set(ByVal value As Short)
      m_Height = value
    End Set
  End Property

  Public Property Width() As Short
    Get
      Return m_Width
    End Get
    Set(ByVal value As Short)
      m_Width = value
    End Set
  End Property

  Public Property TopBorder() As BorderTypeEnum
    Get
      Return m_TopBorder
    End Get
    Set(ByVal value As BorderTypeEnum)
      m_TopBorder = value
    End Set
  End Property

  Public Property BottomBorder() As BorderTypeEnum
    Get
      Return m_BottomBorder
    End Get
    Set(ByVal value As BorderTypeEnum)
      m_BottomBorder = value
    End Set
  End Property

  Public Property LeftBorder() As BorderTypeEnum
    Get
      Return m_LeftBorder
    End Get
    Set(ByVal value As BorderTypeEnum)
      m_LeftBorder = value
    End Set
  End Property

  Public Property RightBorder() As BorderTypeEnum
    Get
      Return m_RightBorder
    End Get
    Set(ByVal value As BorderTypeEnum)
      m_RightBorder = value
    End Set
  End Property


  Public Property BorderStroke() As String
    Get
      Return m_BorderStroke
    End Get
    Set(ByVal value As String)
      m_BorderStroke = value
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

  Public Property FontFamilyName() As String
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

  Public Property FontSize() As Single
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

  Public Property MultiLine() As Boolean
    Get
      Return m_MultiLine
    End Get
    Set(ByVal value As Boolean)
      m_MultiLine = value
    End Set
  End Property

  ''' <summary>
  ''' True when at least one side is DoubleLine; the other border types do not make the outer path
  ''' visible.
  ''' </summary>
  Public ReadOnly Property OuterBorderPathVisible() As Boolean
    Get
      If Me.TopBorder = BorderTypeEnum.DoubleLine _
        Or Me.RightBorder = BorderTypeEnum.DoubleLine _
        Or Me.BottomBorder = BorderTypeEnum.DoubleLine _
        Or Me.LeftBorder = BorderTypeEnum.DoubleLine Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  ''' <summary>
  ''' True when any side is non-zero, which matches the tests InnerBorderPath uses to decide which
  ''' lines to emit.
  ''' </summary>
  Public ReadOnly Property InnerBorderPathVisible() As Boolean
    Get
      If CShort(Me.TopBorder) <> 0 _
      Or CShort(Me.RightBorder) <> 0 _
      Or CShort(Me.BottomBorder) <> 0 _
      Or CShort(Me.LeftBorder) <> 0 Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  ''' <summary>
  ''' Fixed path of two horizontal 50-unit lines at y 0 and y 30; it does not follow Width or
  ''' Height.
  ''' </summary>
  Public ReadOnly Property OuterBorderPath() As String
    Get
      Return "M0,0 L 50,0.00 M0,30 L50,30"
    End Get
  End Property

  ''' <summary>
  ''' Builds one segment in move/line markup for each bordered side: the top at y 0, the bottom at y
  ''' Height + 2, the left at x 0 and the right at x Width + 2. For Width 100 and Height 30 with all
  ''' four sides bordered, it gives M0,0 L102,0 then M102,0 L102,32 then M0,32 L102,32 then M0,0
  ''' L0,32.
  ''' </summary>
  Public ReadOnly Property InnerBorderPath() As String
    Get
      ' Sides without a border stay as empty strings, so the joined result still holds their space
      ' separators; with no borders at all it is three spaces.
      Dim TopBorderGeometry As String = ""
      Dim LeftBorderGeometry As String = ""
      Dim RightBorderGeometry As String = ""
      ' Width + 2 and Height + 2 are computed as Integer, so a Short size at its maximum does not
      ' overflow here.
      Dim BottomBorderGeometry As String = ""

      'Top Border Geometry
      If CShort(Me.TopBorder) <> 0 Then
        ' Each side is extended to the line of every neighbouring side that also has a border (0 on
        ' the top and left, Width + 2 or Height + 2 on the right and bottom), so the corners meet.
        If CShort(Me.LeftBorder) <> 0 And CShort(Me.RightBorder) <> 0 Then
          'We Continue the line past each end
          TopBorderGeometry = String.Format("M0,0 L{0},0", Me.Width + 2)
        ElseIf CShort(Me.LeftBorder) <> 0 Then
          'Then there is a left border so continue past that end
          TopBorderGeometry = String.Format("M0,0 L{0},0", Me.Width + 1)
        ElseIf CShort(Me.RightBorder) <> 0 Then
          'Then there is a ight border so continue past that end
          TopBorderGeometry = String.Format("M1,0 L{0},0", Me.Width + 2)
        Else
          ' When neither neighbouring side has a border, the line runs from 1 to Width and stops
          ' short of both corners.
          TopBorderGeometry = String.Format("M1,0 L{0},0", Me.Width)
        End If
      End If

      'Bottom Border geometry
      If CShort(Me.BottomBorder) <> 0 Then
        ' The bottom line sits at Height + 2 and follows the same end rules as the top, based on
        ' the left and right borders.
        If CShort(Me.LeftBorder) <> 0 And CShort(Me.RightBorder) <> 0 Then
          'We Continue the line past each end
          BottomBorderGeometry = String.Format("M0,{0} L{1},{0}", Me.Height + 2, Me.Width + 2)
        ElseIf CShort(Me.LeftBorder) <> 0 Then
          'Then there is a left border so continue past that end
          BottomBorderGeometry = String.Format("M0,{0} L{1},{0}", Me.Height + 2, Me.Width + 1)
        ElseIf CShort(Me.RightBorder) <> 0 Then
          'Then there is a ight border so continue past that end
          BottomBorderGeometry = String.Format("M1,{0} L{1},{0}", Me.Height + 2, Me.Width + 2)
        Else
          BottomBorderGeometry = String.Format("M1,{0} L{1},{0}", Me.Height + 2, Me.Width)
        End If
      End If

      'Left
      If CShort(Me.LeftBorder) <> 0 Then
        ' The left and right lines run vertically, so the top and bottom borders extend them
        ' instead; with only a top border, the left line ends at Height + 1.
        If CShort(Me.TopBorder) <> 0 And CShort(Me.BottomBorder) <> 0 Then
          'We Continue the line past each end
          LeftBorderGeometry = String.Format("M0,0 L0,{0}", Me.Height + 2)
        ElseIf CShort(Me.TopBorder) <> 0 Then
          'Then there is a top border so continue past that end
          LeftBorderGeometry = String.Format("M0,0 L0,{0}", Me.Height + 1)
        ElseIf CShort(Me.BottomBorder) <> 0 Then
          'Then there is a ight border so continue past that end
          LeftBorderGeometry = String.Format("M0,1 L0,{0}", Me.Height + 2)
        Else
          ' With neither a top nor a bottom border, the vertical line runs from 1 to Height.
          LeftBorderGeometry = String.Format("M0,1 L0,{0}", Me.Height)
        End If
      End If

      'Right
      If CShort(Me.RightBorder) <> 0 Then
        ' For Width 100 and Height 30 with only the top also bordered, this gives M102,0 L102,31.
        If CShort(Me.TopBorder) <> 0 And CShort(Me.BottomBorder) <> 0 Then
          'We Continue the line past each end
          RightBorderGeometry = String.Format("M{0},0 L{0},{1}", Me.Width + 2, Me.Height + 2)
        ElseIf CShort(Me.TopBorder) <> 0 Then
          'Then there is a top border so continue past that end
          RightBorderGeometry = String.Format("M{0},0 L{0},{1}", Me.Width + 2, Me.Height + 1)
        ElseIf CShort(Me.BottomBorder) <> 0 Then
          'Then there is a ight border so continue past that end
          RightBorderGeometry = String.Format("M{0},1 L{0},{1}", Me.Width + 2, Me.Height + 2)
        Else
          RightBorderGeometry = String.Format("M{0},1 L{0},{1}", Me.Width + 2, Me.Height)
        End If
      End If

      ' Segments are joined in the order top, right, bottom, left, each separated by a single
      ' space.
      Return TopBorderGeometry & " " & RightBorderGeometry & " " & BottomBorderGeometry & " " & LeftBorderGeometry
    End Get
  End Property


End Class
