' Holds one label layout's settings: page size and margins, label offset and pitch, colours, font,
' the column pairs per line and their sort order, plus a query string and connection. The
' constructor sets defaults, so a new design is usable before any property is assigned.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Drawing.Printing
Imports System.Windows.Media
Imports System.Windows

Public Class LabelDesign

    Public Property StyleName As String
    Public Property PageSize As String
    Public Property PageLeftMargin As Short
    Public Property PageTopMargin As Short
    Public Property LeftMargin As Short
    Public Property TopMargin As Short
    Public Property HorizontalPitch As Short
    Public Property VirticalPitch As Short
    Public Property Background As Media.SolidColorBrush
    Public Property Foreground As Media.SolidColorBrush
    Public Property FontFamilyName As String
    Public Property FontSize As Byte

    Public Property FontStyle As Windows.FontStyle
    Public Property FontWeight As Windows.FontWeight
    ''' <summary>
    ''' Created empty with each instance, as is OrderBy, so callers can add entries at once without
    ''' a null check.
    ''' </summary>
    Public Property Lines As New List(Of List(Of CoreV4.TableColumnPair))
    Public Property OrderBy As New List(Of CoreV4.TableColumnPair)
    Public Property FirstLabelRow As Short
    Public Property FirstLabelColumn As Short
    Public Property PredefinedNameAddress As Boolean
    Public Property SQL As String = ""
    Public Property Connection As Connector.Connection

    Public Sub New()

        PageSize = "PageSize_A4"
        PageLeftMargin = 24
        PageTopMargin = 24

        LeftMargin = 0
        TopMargin = 0
        ' By default, labels step 192 across and 176 down, in the same Short units as the margins.
        HorizontalPitch = 192
        VirticalPitch = 176
        Background = Media.Brushes.Transparent
        Foreground = Media.Brushes.Black
        FontFamilyName = "Microsoft Sans Serif"
        FontSize = 10
        ' Defaults start placement at row 1, column 1.
        FirstLabelRow = 1
        FirstLabelColumn = 1
        FontStyle = FontStyles.Normal
        FontWeight = FontWeights.Normal

        PredefinedNameAddress = False

        SQL = ""
        Connection = Nothing
    End Sub

End Class
