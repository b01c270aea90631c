' Handles context-menu commands, definition-menu commands and startup for the analysis form, which
' nests three levels of tab controls. The top-level tabs are in tcAnalysis, and each may hold an
' AnalysisWorkspace. Each tcWorkspace tab inside a workspace holds an AnalysisDataCollection,
' whose tcDataCollection tabs form the innermost level. The context-menu handler hit-tests the
' mouse against each level from outer to inner, descending only into the selected tab of each
' level, then either overlays txtRename on the hit tab or removes it, removing parents that become
' empty. The definition handler routes a file path by extension to an open routine, and Load opens
' a report passed on the command line in standalone mode.
Imports System.Drawing
Imports System.Windows.Forms
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinToolbars
Imports System.Data.SqlClient
Imports System.Printing
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmAnalysis
    Inherits Tortenix.CoreV4.frmBase


#Region "Commandbar Tools"

    ''' <summary>
    ''' The parameter e has no declared type, so e.Tool.Key is resolved late at run time. The tab
    ''' acted on is the one under LocalMousePosition, not necessarily the selected one. A hit ends
    ''' through Exit Function, which leaves the Boolean result at its default of False. A miss at
    ''' every level of a workspace returns True. Any other key, or a selected top tab without an
    ''' AnalysisWorkspace, reaches End Select and returns False.
    ''' </summary>
    Private Function Tools_ContextMenu(ByVal e) As Boolean

        Select Case e.Tool.Key
            Case "RenameTab"

                'get the workspace
                'Cast to a Workspace
                For Each tab As UltraTab In tcAnalysis.Tabs
                    ' Subtracts the form's accessible origin from the tab's screen-space
                    ' accessible bounds so the rectangle can be compared with LocalMousePosition;
                    ' e.g. a tab at screen X 410 on a form at X 400 starts at X 10.
                    Dim MouseArea As New Rectangle(tab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X, tab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y, tab.AccessibilityObject.Bounds.Width, tab.AccessibilityObject.Bounds.Height)
                    If MouseArea.Contains(Me.LocalMousePosition.X, Me.LocalMousePosition.Y) Then
                        txtRename.Text = tab.Text
                        ' The caption before editing stays on the tab and the tab itself rides on
                        ' the textbox, so both can be recovered from these Tag values when the
                        ' edit ends.
                        tab.Tag = tab.Text
                        txtRename.Tag = tab
                        ' Insets the editor 2 px from the left and top and shrinks it by 4 px in
                        ' width and 2 px in height; e.g. an 80×20 tab at (10,5) gets a 76×18
                        ' editor at (12,7).
                        txtRename.Left = tab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X + 2
                        txtRename.Top = tab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y + 2
                        txtRename.Width = tab.AccessibilityObject.Bounds.Width - 4
                        txtRename.Height = tab.AccessibilityObject.Bounds.Height - 2
                        txtRename.Visible = True
                        txtRename.Focus()
                        txtRename.SelectAll()
                        Exit Function
                    End If
                Next
                ' Deeper levels are searched only inside the selected top tab, and only when its
                ' first control is a workspace; otherwise the rename shows no editor and returns
                ' True.
                If TypeOf tcAnalysis.SelectedTab.TabPage.Controls(0) Is AnalysisWorkspace Then
                    Dim _WorkSpace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls(0)
                    For Each tab As UltraTab In _WorkSpace.tcWorkspace.Tabs
                        Dim MouseArea As New Rectangle(tab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X, tab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y, tab.AccessibilityObject.Bounds.Width, tab.AccessibilityObject.Bounds.Height)
                        If MouseArea.Contains(Me.LocalMousePosition.X, Me.LocalMousePosition.Y) Then
                            txtRename.Text = tab.Text
                            tab.Tag = tab.Text
                            txtRename.Tag = tab
                            txtRename.Left = tab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X + 2
                            txtRename.Top = tab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y + 2
                            txtRename.Width = tab.AccessibilityObject.Bounds.Width - 4
                            txtRename.Height = tab.AccessibilityObject.Bounds.Height - 2
                            txtRename.Visible = True
                            txtRename.Focus()
                            Exit Function
                        End If
                    Next
                    ' The direct assignment assumes the selected workspace tab's first control is
                    ' an AnalysisDataCollection; any other control type fails the conversion at
                    ' run time.
                    Dim _DataCollection As AnalysisDataCollection = _WorkSpace.tcWorkspace.SelectedTab.TabPage.Controls(0)
                    For Each tab As UltraTab In _DataCollection.tcDataCollection.Tabs
                        Dim MouseArea As New Rectangle(tab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X, tab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y, tab.AccessibilityObject.Bounds.Width, tab.AccessibilityObject.Bounds.Height)
                        If MouseArea.Contains(Me.LocalMousePosition.X, Me.LocalMousePosition.Y) Then
                            txtRename.Text = tab.Text
                            tab.Tag = tab.Text
                            txtRename.Tag = tab
                            txtRename.Left = tab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X + 2
                            txtRename.Top = tab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y + 2
                            txtRename.Width = tab.AccessibilityObject.Bounds.Width - 4
                            txtRename.Height = tab.AccessibilityObject.Bounds.Height - 2
                            txtRename.Visible = True
                            txtRename.Focus()
                            Exit Function
                        End If
                    Next
                Else

                End If
                ' Reached only when no searched tab at any level lies under the mouse.
                Return True
            Case "DeleteTab"

                'get the workspace
                'Cast to a Workspace
                For Each tab As UltraTab In tcAnalysis.Tabs
                    Dim MouseArea As New Rectangle(tab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X, tab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y, tab.AccessibilityObject.Bounds.Width, tab.AccessibilityObject.Bounds.Height)
                    If MouseArea.Contains(Me.LocalMousePosition.X, Me.LocalMousePosition.Y) Then
                        ' For a workspace, reads are aborted on every data collection it holds
                        ' before its tab is removed and disposed.
                        If TypeOf tab.TabPage.Controls(0) Is AnalysisWorkspace Then
                            Dim _WorkSpace As AnalysisWorkspace = tab.TabPage.Controls(0)
                            For Each _tab As UltraTab In _WorkSpace.tcWorkspace.Tabs
                                Dim _DataCollection As AnalysisDataCollection = _tab.TabPage.Controls(0)
                                _DataCollection.AbortDataReads()
                            Next
                            tcAnalysis.Tabs.Remove(tab)
                            tab.Dispose()

                            ' Count is an Integer used as a Boolean, so any nonzero count selects
                            ' the first remaining tab; with zero tabs nothing is selected.
                            If Me.tcAnalysis.Tabs.Count Then
                                Me.tcAnalysis.Tabs(0).Selected = True
                            End If

                            ' With fewer than two tabs left, the control switches to Wizard style.
                            If Me.tcAnalysis.Tabs.Count < 2 Then
                                Me.tcAnalysis.Style = UltraTabControlStyle.Wizard
                            End If
                        Else
                            tcAnalysis.Tabs.Remove(tab)
                            tab.Dispose()

                            If Me.tcAnalysis.Tabs.Count Then
                                Me.tcAnalysis.Tabs(0).Selected = True
                            End If

                            If Me.tcAnalysis.Tabs.Count < 2 Then
                                Me.tcAnalysis.Style = UltraTabControlStyle.Wizard
                            End If
                        End If
                        Exit Function
                    End If
                Next

                ' A hit at the workspace level removes a whole data collection, asking first when
                ' other collections were derived from it.
                If TypeOf tcAnalysis.SelectedTab.TabPage.Controls(0) Is AnalysisWorkspace Then
                    Dim _WorkSpace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls(0)
                    For Each tab As UltraTab In _WorkSpace.tcWorkspace.Tabs
                        Dim MouseArea As New Rectangle(tab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X, tab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y, tab.AccessibilityObject.Bounds.Width, tab.AccessibilityObject.Bounds.Height)
                        If MouseArea.Contains(Me.LocalMousePosition.X, Me.LocalMousePosition.Y) Then
                            Dim _DataCollection As AnalysisDataCollection = tab.TabPage.Controls(0)

                            'Check if this data collection has any Output derived Data collections
                            Dim HasDerivedCollection As Boolean = False
                            ' A collection counts as derived when its SourceAnalysisDataCollection
                            ' is this exact instance; only direct children decide whether the
                            ' prompt appears.
                            For Each _Collection As AnalysisDataCollection In _WorkSpace.AnalysisDataCollections.Values
                                If _Collection.SourceAnalysisDataCollection Is _DataCollection Then
                                    HasDerivedCollection = True
                                End If
                            Next

                            If HasDerivedCollection Then
                                Dim result As System.Windows.Forms.DialogResult = CoreFunctions.Prompt("The Collection you are removing has child derived collections which will also be removed - Continue", "Remove data Collection", MessageBoxButtons.YesNo)
                                ' Any answer other than No proceeds. No returns True and leaves
                                ' everything in place.
                                If result <> DialogResult.No Then

                                Else
                                    Return True
                                End If

                                ' The list is handed to RemoveDerivedDataCollections together with
                                ' the workspace and collection. Every Guid it holds afterwards is
                                ' removed from AnalysisDataCollections in a separate loop once the
                                ' call returns.
                                Dim _Derived As New List(Of Guid)
                                RemoveDerivedDataCollections(_WorkSpace, _DataCollection, _Derived)

                                For Each _Guid As Guid In _Derived
                                    _WorkSpace.AnalysisDataCollections.Remove(_Guid)
                                Next

                            End If

                            _DataCollection.AbortDataReads()

                            ' The collection leaves the dictionary by its Key before its tab is
                            ' removed and disposed.
                            _WorkSpace.AnalysisDataCollections.Remove(_DataCollection.Key)
                            _WorkSpace.tcWorkspace.Tabs.Remove(tab)
                            tab.Dispose()

                            'Do we need to remove the parent tab if we are deleting the last tab
                            If _WorkSpace.tcWorkspace.Tabs.Count = 0 Then
                                ' Removing the last data collection also removes the enclosing
                                ' top-level tab, which is the selected one because the search only
                                ' descended into it.
                                Dim _ParentTab As UltraTab = tcAnalysis.SelectedTab
                                Me.tcAnalysis.Tabs.Remove(_ParentTab)
                                _ParentTab.Dispose()

                                If Me.tcAnalysis.Tabs.Count Then
                                    Me.tcAnalysis.Tabs(0).Selected = True
                                End If

                                If Me.tcAnalysis.Tabs.Count < 2 Then
                                    Me.tcAnalysis.Style = UltraTabControlStyle.Wizard
                                End If

                            Else
                                ' Otherwise the first remaining workspace tab becomes selected,
                                ' whichever tab was selected before.
                                _WorkSpace.tcWorkspace.Tabs(0).Selected = True
                            End If

                            ' Checked after either branch, so a workspace whose top tab was just
                            ' disposed is still restyled.
                            If _WorkSpace.tcWorkspace.Tabs.Count < 2 Then
                                _WorkSpace.tcWorkspace.Style = UltraTabControlStyle.Wizard
                            End If



                            Exit Function
                        End If
                    Next

                    ' Innermost level: the tabs of the data collection shown in the selected
                    ' workspace tab.
                    Dim _DataCollection2 As AnalysisDataCollection = _WorkSpace.tcWorkspace.SelectedTab.TabPage.Controls(0)
                    For Each tab As UltraTab In _DataCollection2.tcDataCollection.Tabs
                        Dim MouseArea As New Rectangle(tab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X, tab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y, tab.AccessibilityObject.Bounds.Width, tab.AccessibilityObject.Bounds.Height)
                        If MouseArea.Contains(Me.LocalMousePosition.X, Me.LocalMousePosition.Y) Then
                            'Abort any current data reads
                            If TypeOf tab.TabPage.Controls(0) Is System.Windows.Forms.SplitContainer Then
                                ' Reads are aborted only when the removed tab's page holds a
                                ' SplitContainer; any other page is removed without aborting.
                                _DataCollection2.AbortDataReads()
                            End If

                            _DataCollection2.tcDataCollection.Tabs.Remove(tab)
                            tab.Dispose()

                            'Do we need to remove the parent tab if we are deleting the last tab
                            If _DataCollection2.tcDataCollection.Tabs.Count = 0 Then
                                ' Emptying the innermost level removes its workspace tab, and
                                ' emptying the workspace then removes the top-level tab, so no
                                ' empty container is left at any level.
                                Dim _WorkspaceTab As UltraTab = _WorkSpace.tcWorkspace.SelectedTab
                                _WorkSpace.tcWorkspace.Tabs.Remove(_WorkspaceTab)
                                _WorkspaceTab.Dispose()

                                'Do we need to remove the first parent tab
                                If _WorkSpace.tcWorkspace.Tabs.Count = 0 Then
                                    Dim _ParentTab As UltraTab = Me.tcAnalysis.SelectedTab
                                    Me.tcAnalysis.Tabs.Remove(_ParentTab)
                                    _ParentTab.Dispose()

                                    If Me.tcAnalysis.Tabs.Count Then
                                        Me.tcAnalysis.Tabs(0).Selected = True
                                    End If


                                    If Me.tcAnalysis.Tabs.Count < 2 Then
                                        Me.tcAnalysis.Style = UltraTabControlStyle.Wizard
                                    End If

                                Else
                                    _WorkSpace.tcWorkspace.Tabs(0).Selected = True
                                End If
                            Else
                                ' When tabs remain, the first one becomes selected.
                                _DataCollection2.tcDataCollection.Tabs(0).Selected = True
                            End If


                            ' Restyled after the cascade, even when the data collection's
                            ' workspace tab was just disposed.
                            If _DataCollection2.tcDataCollection.Tabs.Count < 2 Then
                                _DataCollection2.tcDataCollection.Style = UltraTabControlStyle.Wizard
                            End If

                            Exit Function
                        End If
                    Next

                    ' Reached when nothing under the mouse matched at the workspace or
                    ' data-collection level.
                    Return True
                Else

                End If

        End Select

    End Function


    ''' <summary>
    ''' Handles tools whose key begins with "DefDocumentMenu" or "DefQueryMenu", whose
    ''' SharedProps.Tag holds a file path. Returns True for any matching key, even when the
    ''' extension matches none of the cases, and False for every other key.
    ''' </summary>
    Private Function Tools_DefinitionMenu(ByVal e) As Boolean
        If Mid(e.Tool.Key, 1, 15) = "DefDocumentMenu" Or Mid(e.Tool.Key, 1, 12) = "DefQueryMenu" Then
            ' Mid is 1-based, so starting at Length - 4 takes the last five characters; e.g.
            ' "C:\R\Sales.RPTX" has length 15, start 11, giving ".RPTX", then lowercased to
            ' ".rptx".
            Dim filetype As String = Mid(e.tool.SharedProps.Tag, CStr(e.tool.SharedProps.Tag).Length - 4).tolower
            Select Case filetype
                ' Report and letter files both open through OpenReportDefinition.
                Case ".rptx", ".ltrx"
                    OpenReportDefinition(e.tool.SharedProps.Tag)
                Case ".lblx"
                    OpenLabelDefinition(e.tool.SharedProps.Tag)
                Case ".defx"
                    OpenQueryDefinition(e.tool.SharedProps.Tag)
            End Select
            Return True
        Else
            Return False
        End If
    End Function

#End Region

    ''' <summary>
    ''' Does nothing outside standalone mode. In standalone mode it loads the style library, then
    ''' opens a report named on the command line.
    ''' </summary>
    Private Sub frmAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Open The Report
        If AnalysisBase.StandAloneMode Then
            ' Standalone mode continues only when the startup path contains "Tortenix.Insight",
            ' matched case-sensitively. Otherwise the form closes.
            If System.Windows.Forms.Application.StartupPath.IndexOf("Tortenix.Insight") < 0 Then
                Me.Close()
            Else
                Try
                    ' A missing or unreadable style file is swallowed, and startup carries on
                    ' without it.
                    Infragistics.Win.AppStyling.StyleManager.Load(System.Windows.Forms.Application.StartupPath & "\Styles\TortenixBlack.isl")
                Catch ex As Exception

                End Try
                ' Command() returns the command-line arguments after the program name as one
                ' string; only a string containing ".rptx", in any letter case, is opened.
                Dim cmd As String = Command()
                If cmd <> "" Then
                    If cmd.ToLower.IndexOf(".rptx") < 0 Then
                    Else
                        ' Characters with codes below 48, such as spaces, quotes and most
                        ' punctuation, are trimmed from the end and then from the start. For
                        ' example, "C:\R\Sales.rptx" wrapped in quotes with a trailing space loses
                        ' the space and closing quote, then the opening quote. Both loops stop
                        ' because ".rptx" guarantees letters remain.
                        Cursor = Cursors.WaitCursor
                        'Check the last character is a number
                        Do While Asc(Mid(cmd, cmd.Length, 1)) < 48
                            ' Drops the final character.
                            cmd = Mid(cmd, 1, cmd.Length - 1)
                        Loop

                        'Do we need to trim off the front of the string as well - start at every .
                        Do While Asc(Mid(cmd, 1, 1)) < 48
                            ' Drops the first character.
                            cmd = Mid(cmd, 2)
                        Loop

                        OpenReportDefinition(cmd)
                        ' The wait cursor is restored only after OpenReportDefinition returns
                        ' normally.
                        Cursor = Cursors.Default
                    End If
                End If
            End If
        End If
    End Sub
End Class
