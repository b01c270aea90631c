Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Xperios.Core
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows
Imports System.Reflection
Public Class WPFHelper

    ''' <summary>
    ''' ViewName is looked up in this assembly under the Tortenix.Xperios.WPF namespace. An unknown
    ''' name, a type without a public parameterless constructor, or a throwing constructor all yield
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetViewInstance(ByVal ViewName As String) As Object
        Try
            Return Activator.CreateInstance(System.Reflection.Assembly.GetExecutingAssembly().GetType("Tortenix.Xperios.WPF." & ViewName))
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Starts at the parent, so child itself is never returned. Nothing comes back once the visual
    ''' root is passed without a match.
    ''' </summary>
    Public Shared Function FindParent(Of T As DependencyObject)(ByVal child As DependencyObject) As T

        ' A Run is not a Visual and VisualTreeHelper.GetParent would throw on it, so its logical
        ' parent is used instead.
        If child.GetType() Is GetType(Run) Then
            child = CType(child, Run).Parent
        End If


        ' Get the Parent element for the current element
        Dim parentObject As DependencyObject = VisualTreeHelper.GetParent(child)
        ' No Parent, we're done
        If parentObject Is Nothing Then
            Return Nothing
        End If


        Dim parent = TryCast(parentObject, T)
        If parent IsNot Nothing Then
            Return parent
        Else
            ' Keep looking up the tree
            Return FindParent(Of T)(parentObject)
        End If

    End Function

    ''' <summary>
    ''' Checks, in order, the content parent and logical parent for content elements, then the
    ''' logical parent for framework elements, and only then the visual parent.
    ''' </summary>
    Public Shared Function GetParent(ByVal obj As DependencyObject) As DependencyObject

        If obj Is Nothing Then
            Return Nothing
        End If

        Dim contentElement = TryCast(obj, ContentElement)
        If contentElement IsNot Nothing Then
            Dim parent = System.Windows.ContentOperations.GetParent(contentElement)
            If parent IsNot Nothing Then
                Return parent
            End If

            Dim fce = TryCast(contentElement, FrameworkContentElement)
            Return If(fce IsNot Nothing, fce.Parent, Nothing)
        End If

        Dim frameworkElement = TryCast(obj, FrameworkElement)
        If frameworkElement IsNot Nothing Then
            Dim parent = frameworkElement.Parent
            If parent IsNot Nothing Then
                Return parent
            End If
        End If

        ' Is in some case (with Popup) not possible with standard methods, but VisualTreeHelper hast to be called, that.
        ' works in nearly all other cases
        Return VisualTreeHelper.GetParent(obj)
    End Function
    ''' <summary>
    ''' obj itself is tested first. GetParent is used so the walk can cross content elements and
    ''' popups where the visual tree alone stops.
    ''' </summary>
    Public Shared Function FindAncestorOrSelf(Of T As DependencyObject)(ByVal obj As DependencyObject) As T

        ' Navigate upwards until the ancestor is found or the visual tree root is reached
        While obj IsNot Nothing
            Dim target = TryCast(obj, T)
            If target IsNot Nothing Then
                Return target
            End If

            obj = GetParent(obj)
        End While

        Return Nothing
    End Function

    ''' <summary>
    ''' Depth-first over visual children, and the first match wins. A T whose name differs is
    ''' neither returned nor searched below. With an empty or Nothing childName, the first T found
    ''' is returned.
    ''' </summary>
    Public Shared Function FindChild(Of T As DependencyObject)(ByVal parent As DependencyObject, ByVal childName As String) As T
        ' Confirm parent and childName are valid. 
        If parent Is Nothing Then Return Nothing

        Dim foundChild As T = Nothing

        Dim childrenCount As Integer = VisualTreeHelper.GetChildrenCount(parent)
        For i As Integer = 0 To childrenCount - 1
            Dim child = VisualTreeHelper.GetChild(parent, i)
            ' If the child is not of the request child type child
            Dim childType = TryCast(child, T)
            If childType Is Nothing Then
                ' recursively drill down the tree
                foundChild = FindChild(Of T)(child, childName)

                ' If the child is found, break so we do not overwrite the found child. 
                If foundChild IsNot Nothing Then Exit For
            ElseIf Not String.IsNullOrEmpty(childName) Then
                Dim frameworkElement = TryCast(child, FrameworkElement)
                ' If the child's name is set for search
                If frameworkElement IsNot Nothing AndAlso frameworkElement.Name = childName Then
                    ' if the child's name is of the request name
                    foundChild = CType(child, T)
                    Exit For
                End If
            Else
                ' child element found.
                foundChild = CType(child, T)
                Exit For
            End If
        Next
        Return foundChild

    End Function
    ''' <summary>
    ''' Same search as FindChild but matched on Uid. A T with a different Uid is neither returned
    ''' nor searched below, and an empty UID returns the first T.
    ''' </summary>
    Public Shared Function FindChildByUID(Of T As DependencyObject)(ByVal parent As DependencyObject, ByVal UID As String) As T
        ' Confirm parent and childName are valid. 
        If parent Is Nothing Then Return Nothing

        Dim foundChild As T = Nothing

        Dim childrenCount As Integer = VisualTreeHelper.GetChildrenCount(parent)
        For i As Integer = 0 To childrenCount - 1
            Dim child = VisualTreeHelper.GetChild(parent, i)
            ' If the child is not of the request child type child
            Dim childType = TryCast(child, T)
            If childType Is Nothing Then
                ' recursively drill down the tree
                foundChild = FindChildByUID(Of T)(child, UID)

                ' If the child is found, break so we do not overwrite the found child. 
                If foundChild IsNot Nothing Then Exit For
            ElseIf Not String.IsNullOrEmpty(UID) Then
                Dim frameworkElement = TryCast(child, FrameworkElement)
                ' If the child's name is set for search
                If frameworkElement IsNot Nothing AndAlso frameworkElement.Uid = UID Then
                    ' if the child's name is of the request name
                    foundChild = CType(child, T)
                    Exit For
                End If
            Else
                ' child element found.
                foundChild = CType(child, T)
                Exit For
            End If
        Next
        Return foundChild

    End Function

    ''' <summary>
    ''' Maps the core font enums to WPF values before measuring with the WPF overload.
    ''' </summary>
    Friend Shared Function GetTextSize(ByVal Text As String, FontFamilyName As String, Fontsize As Double, FontStyle As TortenixCoreEnums.FontStyleEnum, FontWeight As TortenixCoreEnums.FontWeightEnum) As System.Windows.Size
        Dim _FontStyle As System.Windows.FontStyle = Nothing
        Select Case FontStyle
            Case TortenixCoreEnums.FontStyleEnum.Italic : _FontStyle = System.Windows.FontStyles.Italic
            Case TortenixCoreEnums.FontStyleEnum.Normal : _FontStyle = System.Windows.FontStyles.Normal
            Case TortenixCoreEnums.FontStyleEnum.Oblique : _FontStyle = System.Windows.FontStyles.Oblique
        End Select

        Dim _Fontweight As System.Windows.FontWeight = Nothing
        Select Case FontWeight
            Case TortenixCoreEnums.FontWeightEnum.Normal : _Fontweight = System.Windows.FontWeights.Normal
            Case TortenixCoreEnums.FontWeightEnum.Bold : _Fontweight = System.Windows.FontWeights.Bold
        End Select

        Return GetTextSize(Text, FontFamilyName, Fontsize, _FontStyle, _Fontweight)

    End Function
    Friend Shared Function GetTextSize(ByVal Text As String, FontFamilyName As String, Fontsize As Double, FontStyle As System.Windows.FontStyle, FontWeight As System.Windows.FontWeight) As System.Windows.Size
        Dim fontFamily As New System.Windows.Media.FontFamily(FontFamilyName)
        Dim typeface As New System.Windows.Media.Typeface(fontFamily, FontStyle, FontWeight, System.Windows.FontStretches.Normal)
        ' pixelsPerDip is fixed at 1, so the size is in device-independent units. The brush does
        ' not affect measurement.
        Dim formattedText As New System.Windows.Media.FormattedText(Text, System.Globalization.CultureInfo.CurrentCulture, System.Windows.FlowDirection.LeftToRight, typeface, Fontsize, System.Windows.Media.Brushes.Black, 1)
        ' Math.Round rounds halves to even, so a width of 12.5 gives 12 and 13.5 gives 14.
        Return New Size(Math.Round(formattedText.Width, 0), Math.Round(formattedText.Height))
    End Function
    ''' <summary>
    ''' Same measurement as the Double overload, with the Short size widened to Double.
    ''' </summary>
    Friend Shared Function GetTextSize(ByVal Text As String, FontFamilyName As String, Fontsize As Short, FontStyle As System.Windows.FontStyle, FontWeight As System.Windows.FontWeight) As System.Windows.Size
        Dim fontFamily As New System.Windows.Media.FontFamily(FontFamilyName)
        Dim typeface As New System.Windows.Media.Typeface(fontFamily, FontStyle, FontWeight, System.Windows.FontStretches.Normal)
        Dim formattedText As New System.Windows.Media.FormattedText(Text, System.Globalization.CultureInfo.CurrentCulture, System.Windows.FlowDirection.LeftToRight, typeface, Fontsize, System.Windows.Media.Brushes.Black, 1)
        Return New Size(Math.Round(formattedText.Width, 0), Math.Round(formattedText.Height))
    End Function

End Class
