' Stand-in for more of Infragistics.Win.UltraWinTabControl of the commercial WinForms control library
' (a tab's owning control, its accessible object with the header's screen bounds, disposing a tab),
' which can't be had; members the analysis workspace of 046 calls.

Namespace Infragistics.Win.UltraWinTabControl

    ''' <summary>The accessible object of a tab: its header's bounds on the screen and its text.</summary>
    Public Class UltraTabAccessibleObject
        Inherits AccessibleObject
        Private ReadOnly m_Tab As UltraTab

        Public Sub New(tab As UltraTab)
            m_Tab = tab
        End Sub

        Public Overrides ReadOnly Property Bounds As Rectangle
            Get
                If m_Tab.Control Is Nothing Then Return Rectangle.Empty
                Return m_Tab.Control.HeaderScreenBounds(m_Tab)
            End Get
        End Property

        Public Overrides Property Name As String
            Get
                Return m_Tab.Text
            End Get
            Set(value As String)
                m_Tab.Text = value
            End Set
        End Property
    End Class

    Partial Public Class UltraTab
        Public ReadOnly Property TabControl As UltraTabControl
            Get
                Return Control
            End Get
        End Property

        Public ReadOnly Property AccessibilityObject As AccessibleObject
            Get
                Return New UltraTabAccessibleObject(Me)
            End Get
        End Property

        ''' <summary>Takes the tab out of its control and disposes its page.</summary>
        Public Sub Dispose()
            If Control IsNot Nothing Then Control.Tabs.Remove(Me)
            If TabPage IsNot Nothing Then TabPage.Dispose()
        End Sub
    End Class

    Partial Public Class UltraTabControl
        Friend Function HeaderScreenBounds(tab As UltraTab) As Rectangle
            For Each h In HeaderRects()
                If h.Key Is tab Then Return RectangleToScreen(h.Value)
            Next
            Return Rectangle.Empty
        End Function
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinTabControl

    Partial Public Class UltraTabsCollection
        ''' <summary>Walks the tabs in order.</summary>
        Public Class TabEnumerator
            Implements IEnumerator(Of UltraTab)
            Private ReadOnly m_Tabs As IList(Of UltraTab)
            Private m_Index As Integer = -1
            Friend Sub New(tabs As IList(Of UltraTab))
                m_Tabs = tabs
            End Sub
            Public ReadOnly Property Current As UltraTab Implements IEnumerator(Of UltraTab).Current
                Get
                    Return m_Tabs(m_Index)
                End Get
            End Property
            Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
                Get
                    Return Current
                End Get
            End Property
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                m_Index += 1
                Return m_Index < m_Tabs.Count
            End Function
            Public Sub Reset() Implements IEnumerator.Reset
                m_Index = -1
            End Sub
            Public Sub Dispose() Implements IDisposable.Dispose
            End Sub
        End Class

        ''' <summary>Adds a tab with no key or text, with its own page.</summary>
        Public Overloads Function Add() As UltraTab
            Return Add(CStr(Nothing), "")
        End Function

        Public Shadows Function GetEnumerator() As TabEnumerator
            Return New TabEnumerator(Items)
        End Function
    End Class

End Namespace
