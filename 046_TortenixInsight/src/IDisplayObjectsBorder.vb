Imports System.Windows.Media

''' <summary>
''' Interface for border properties shared across labels and regions.  
''' </summary>
Public Interface IDisplayObjectsBorder
    ''' <summary>
    ''' Each side is set on its own, so a box can show only some edges.
    ''' </summary>
    Property TopBorder As ReportTypes.BorderTypeEnum

    Property BottomBorder As ReportTypes.BorderTypeEnum

    Property LeftBorder As ReportTypes.BorderTypeEnum

    Property RightBorder As ReportTypes.BorderTypeEnum

    ''' <summary>
    ''' A WPF brush from System.Windows.Media, not a Windows Forms Color.
    ''' </summary>
    Property BorderStroke As SolidColorBrush

    Property BorderStrokeThickness As Double

End Interface
