' Builds and rebuilds the record card's ribbon menus, and moves progress updates onto the UI
' thread. BuildInsightMenu scans a folder for template files and adds one button per file under a
' popup menu for its category, creating each popup only when a first matching file turns up. Every
' new tool takes its key from the shared LastMenuKey counter, and each button is recorded in
' m_htToolDynamicMenuItems. RedefineCommunicationAndExtractMenuItems empties the Communicate and
' Extract ribbon groups, repopulates them and then calls UpdateMenus. The progress setters repeat
' one pattern: if called off the UI thread, they re-invoke themselves through a matching delegate.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.Models
Imports Tortenix.Insight
Imports System.Windows

Imports Tortenix.CoreV4
Imports Tortenix.Core
Imports Tortenix.DataObject

Partial Public Class frmRecordCardBase
	Inherits Tortenix.CoreV4.frmBase

	#Region "Declarations"

    ''' <summary>
    ''' Popups are created lazily, so a category with no matching files adds nothing to the ribbon.
    ''' If RootFolder does not exist, the method does nothing. ComInfoList must have at least one
    ''' entry, because every button is bound to its first item.
    ''' </summary>
    Private Sub BuildInsightMenu(ByVal ComInfoList As List(Of Tortenix.CoreV4.CommunicationInfo), _
                                        ByVal RootFolder As String)

        ' Reused for each file's button; tpm points at the popup chosen for the current file.
        Dim tbt As ButtonTool
        Dim tpmLabel As PopupMenuTool = Nothing
        Dim tpmWrite As PopupMenuTool = Nothing
        Dim tpmWord As PopupMenuTool = Nothing
        Dim tpm As PopupMenuTool = Nothing

        Dim di As IO.DirectoryInfo = New IO.DirectoryInfo(RootFolder)
        If di.Exists Then

            ' Runs only for existing folders. GetFiles lists just the top level, so subfolders are
            ' not scanned.
            Dim fiArrPSD As IO.FileInfo() = di.GetFiles()
            For Each fi As IO.FileInfo In fiArrPSD
                ' Lower-casing first lets ".DOCX" and ".Lblx" match the lowercase cases.
                Select Case fi.Extension.ToLower
                        Case ".lblx"
                            If tpmLabel Is Nothing Then
                                ' Each new tool key takes the current counter and then advances
                                ' it. With LastMenuKey = 5 this popup is "Label_5", and the next
                                ' key issued is 6.
                                tpmLabel = New PopupMenuTool("Label_" & LastMenuKey)
                                LastMenuKey += 1
                                tpmLabel.SharedProps.DisplayStyle = ToolDisplayStyle.ImageOnlyOnRibbon
                                tpmLabel.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Labels16
                                tpmLabel.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Labels32

                                tpmLabel.SharedProps.Caption = "User Defined Labels"
                                tbRecordCardBase.Tools.Add(tpmLabel)

                                ' The popup is registered on the toolbar manager first, then
                                ' placed in the ribbon group and sized large through that group
                                ' instance.
                                tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Label").Tools.Add(tpmLabel)
                                tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Label").Tools(tpmLabel.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

                            End If
                            tpm = tpmLabel
                        Case ".ltrx"
                            If tpmWrite Is Nothing Then
                                tpmWrite = New PopupMenuTool("Write_" & LastMenuKey)
                                LastMenuKey += 1
                                tpmWrite.SharedProps.DisplayStyle = ToolDisplayStyle.ImageOnlyOnRibbon
                                tpmWrite.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.RichText16
                                tpmWrite.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.RichText32

                                tpmWrite.SharedProps.Caption = "User Defined Letters"
                                tbRecordCardBase.Tools.Add(tpmWrite)

                                tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Tools.Add(tpmWrite)
                                tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Tools(tpmWrite.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

                            End If
                            tpm = tpmWrite
                        Case ".doc", ".docx"
                            If tpmWord Is Nothing Then
                                tpmWord = New PopupMenuTool("Word" & LastMenuKey)
                                LastMenuKey += 1
                                tpmWord.SharedProps.DisplayStyle = ToolDisplayStyle.ImageOnlyOnRibbon
                                tpmWord.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Word16
                                tpmWord.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Word32

                                tpmWord.SharedProps.Caption = "User Defined Letters"
                                tbRecordCardBase.Tools.Add(tpmWord)

                                tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Tools.Add(tpmWord)
                                tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Tools(tpmWord.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

                            End If
                            tpm = tpmWord
                        ' Files of any other extension are skipped before a button or key is
                        ' created, so they do not consume counter values.
                        Case Else
                            Continue For
                    End Select


                ' The key comes from the same counter as the popups. If a label popup took 5, the
                ' first file's button becomes "UserDefined_6".
                Dim SKey As String = "UserDefined" & "_" & LastMenuKey
                tbt = New ButtonTool(SKey)
                ' Strips the extension for display, for example "Invoice.docx" becomes "Invoice".
                tbt.SharedProps.Caption = fi.Name.Replace(fi.Extension, "")
                ' Records the file, the first communication entry and the caption under the
                ' button's key, so a click on this dynamic tool can be traced back to its file.
                m_htToolDynamicMenuItems.Add(SKey, New DynamicMenuItem(CType(fi.FullName, DynamicMenuItem.DynamicMenuTypeEnum), _
                                                                       ComInfoList.Item(0), _
                                                                       tbt.SharedProps.Caption))
                LastMenuKey += 1
                tbt.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
                ' The button reuses its category popup's small image, so files in one menu share
                ' an icon.
                tbt.SharedProps.AppearancesSmall.Appearance.Image = tpm.SharedProps.AppearancesSmall.Appearance.Image
                tbRecordCardBase.Tools.Add(tbt)
                tpm.Tools.Add(tbt)
                tpm.Tools(tbt.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
                tpm.Tools(tbt.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Small
            Next


        End If

    End Sub


    ''' <summary>
    ''' Clears the group instances back to front and then rebuilds them, so stale user-defined
    ''' entries do not sit beside new ones.
    ''' </summary>
    Public Sub RedefineCommunicationAndExtractMenuItems()

        ' The loop counts down and removes index k-1, so removals never shift an item that is
        ' still waiting to be removed.
        For k As Integer = tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Word").Tools.Count To 1 Step -1
            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Word").Tools.RemoveAt(k - 1)
        Next

        For k As Integer = tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Tools.Count To 1 Step -1
            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Tools.RemoveAt(k - 1)
        Next

        For k As Integer = tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Label").Tools.Count To 1 Step -1
            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Label").Tools.RemoveAt(k - 1)
        Next

        For k As Integer = tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools.Count To 1 Step -1
            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools.RemoveAt(k - 1)
        Next


        For k As Integer = tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools.Count To 1 Step -1
            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools.RemoveAt(k - 1)
        Next

        For k As Integer = tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools.Count To 1 Step -1
            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools.RemoveAt(k - 1)
        Next

        For k As Integer = tbRecordCardBase.Ribbon.Tabs("Data").Groups("Extract").Tools.Count To 1 Step -1
            tbRecordCardBase.Ribbon.Tabs("Data").Groups("Extract").Tools.RemoveAt(k - 1)
        Next

        ' Rebuilds from the stored extract descriptions and communication list, so these fields
        ' must already be set.
        DefineCommunicationAndExtractMenuItems(m_ExtractSingleDesc, m_ExtractPluralDesc, m_ComInfoList)

        ' Runs after the rebuild, so menu state is applied to the new tools.
        UpdateMenus()

    End Sub

#End Region


    Protected Delegate Sub dsetProgressValue(ByVal value As Integer)
    ''' <summary>
    ''' From a worker thread, Invoke runs this same method again on the UI thread with the value
    ''' boxed in an object array, and blocks until it finishes. The second pass takes the Else
    ''' branch.
    ''' </summary>
    Protected Sub setProgressValue(ByVal value As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New dsetProgressValue(AddressOf setProgressValue), New Object() {value})
        Else
            Me.ProgressValue = value
        End If

    End Sub

    Protected Delegate Sub dsetProgressMaximum(ByVal value As Integer)
    ''' <summary>
    ''' Same marshaling pattern as setProgressValue, applied to the maximum.
    ''' </summary>
    Protected Sub setProgressMaximum(ByVal value As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New dsetProgressMaximum(AddressOf setProgressMaximum), New Object() {value})
        Else
            Me.ProgressMaximum = value
        End If

    End Sub

    Protected Delegate Sub dSetProgressText(ByVal value As String)
    ''' <summary>
    ''' Same marshaling pattern, for the progress caption.
    ''' </summary>
    Protected Sub setProgressText(ByVal value As String)
        If Me.InvokeRequired Then
            Me.Invoke(New dSetProgressText(AddressOf setProgressText), New Object() {value})
        Else
            Me.ProgressText = value
        End If


    End Sub

    Public Enum MenuItemContext
        SingleItem
        MultiItem
    End Enum

    ''' <summary>
    ''' These delegate types give Invoke a target signature for marshaling the matching calls onto
    ''' the UI thread.
    ''' </summary>
    Protected Delegate Sub dDisplayActionInProgress(ByVal value As String)

    Protected Delegate Function dgetReportParameters(ByVal FunctionKey As String, ByVal Arguments As List(Of Object)) As Boolean
    Protected Delegate Sub dShowPopupMenu(ByVal Key As String)
    Protected Delegate Sub dModifiedCallBack()
End Class
