' Adds call buttons for a record's contact numbers to the Phone group of the Communicate ribbon
' tab. BuildPhoneList first counts the numbers it will show, then walks the same entries again and
' creates one button per number, the mobile (SMSNo) before the landline (TelNo). Each button key
' comes from the shared LastMenuKey counter and is paired in m_htToolDynamicMenuItems with a
' DynamicMenuItem holding the contact entry and whether it is an SMS or phone action. The total
' count decides the layout: up to four buttons sit directly in the group, and with more the first
' stays there while the rest go into an Other Contacts popup.
Imports Infragistics
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports System.Runtime.InteropServices

Imports Tortenix.DataObject.Records
Imports Tortenix.DataObject.Actions
Imports Tortenix.DataObject.Areas
Imports Tortenix.DataObject.Audit
Imports Tortenix.DataObject.Contacts
Imports Tortenix.DataObject.Geography
Imports Tortenix.DataObject.Geography.Structures
Imports Tortenix.DataObject.Geography.Layouts
Imports Tortenix.DataObject.Lifecycle
Imports Tortenix.DataObject.Messaging
Imports Tortenix.DataObject.Authentication
Imports Tortenix.DataObject.Profile
Imports Tortenix.DataObject.Schools
Imports Tortenix.DataObject.Connectors
Imports Tortenix.DataObject.Data
Imports Tortenix.DataObject.ModuleIntegration

Partial Public Class frmRecordCardBase

    Inherits Tortenix.CoreV4.frmBase



#Region "Communicate - SMS Review"


    ''' <summary>
    ''' Entries whose MenuTypeSelection is neither 0 nor 2 are skipped entirely. On an empty list,
    ''' or one with no numbers, no tools are added and the tab's visibility is left as it was.
    ''' </summary>
    Private Sub BuildPhoneList(ComInfoList As List(Of Tortenix.CoreV4.CommunicationInfo))
        ' intMaxMenuCount is the running index of buttons created so far (1 for the first), while
        ' intMobileCount is the total that will be created.
        Dim intMaxMenuCount As Integer = 0
        Dim intMobileCount As Integer = 0

        Dim mnuTools As PopupMenuTool = Nothing
        Dim mtbTool As ButtonTool
        Dim strKey As String = ""

        ' This pass uses the same filter as the build loop, so the total matches the number of
        ' buttons made and the layout rules can know in advance how many there will be.
        For Each ci As Tortenix.CoreV4.CommunicationInfo In ComInfoList
            If ci.MenuTypeSelection = 0 Or ci.MenuTypeSelection = 2 Then
                If ci.TelNo <> "" Then intMobileCount += 1
                If ci.SMSNo <> "" Then intMobileCount += 1
            End If
        Next

        For Each ci As Tortenix.CoreV4.CommunicationInfo In ComInfoList
            If ci.MenuTypeSelection = 0 Or ci.MenuTypeSelection = 2 Then
                If ci.SMSNo <> "" Then
                    intMaxMenuCount += 1
                    ' Every tool key, popups included, takes a fresh LastMenuKey value, so keys
                    ' stay unique across repeated calls and the map entry below cannot clash.
                    strKey = "SendTelNo_" & LastMenuKey
                    mtbTool = New ButtonTool(strKey)

                    LastMenuKey += 1
                    mtbTool.SharedProps.Caption = "Call " & ci.Description & " Mobile"
                    m_htToolDynamicMenuItems.Add(strKey, New Tortenix.CoreV4.DynamicMenuItem(Tortenix.CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.TelecomActionsSMS, ci, ""))
                    mtbTool.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText

                    mtbTool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Call16
                    mtbTool.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Call32

                    ' The tool is registered with the toolbar manager first; the group and popup
                    ' then hold instances of it, whose InstanceProps are reached through its key.
                    tbRecordCardBase.Tools.Add(mtbTool)

                    ' With four or fewer numbers, every button goes straight into the group; with
                    ' more, only the first does.
                    If intMobileCount <= 4 Or intMaxMenuCount = 1 Then
                        tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools.Add(mtbTool)
                        tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools(mtbTool.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True

                        ' Worked sizes: a total of 1 or 2 makes all buttons large; 3 makes all
                        ' normal; 4 or more makes only the first large. A total of 2 passes
                        ' because intMaxMenuCount never exceeds 2.
                        If (intMaxMenuCount = 1 And (intMobileCount = 1 Or intMobileCount > 3)) Or (intMaxMenuCount <= 2 And intMobileCount = 2) Then
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools(mtbTool.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large
                        Else
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools(mtbTool.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal
                        End If
                    Else
                        ' Reached only when the total exceeds four, so the second button creates
                        ' the popup and buttons three onward reuse it through mnuTools, which
                        ' persists across loop iterations and across the SMS and landline
                        ' branches.
                        If intMaxMenuCount = 2 Then
                            mnuTools = New PopupMenuTool("SendPhone_" & LastMenuKey)
                            LastMenuKey += 1

                            mnuTools.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
                            mnuTools.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Call16
                            mnuTools.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Call32
                            mnuTools.SharedProps.Caption = "Other Contacts"
                            tbRecordCardBase.Tools.Add(mnuTools)
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools.Add(mnuTools)
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools(mnuTools.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large


                        End If
                        ' Buttons placed in the popup are always normal size; only the popup
                        ' itself is large in the group.
                        mnuTools.Tools.Add(mtbTool)
                        mnuTools.Tools(mtbTool.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
                        mnuTools.Tools(mtbTool.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal

                    End If
                    ' The tab and group are shown only once a button exists, so a record without
                    ' numbers does not reveal an empty Phone group.
                    tbRecordCardBase.Ribbon.Tabs("Communicate").Visible = True
                    tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Visible = True

                End If

                ' This landline block mirrors the mobile one above and shares the same counters,
                ' so for one entry with both numbers the mobile button gets index n and the
                ' landline n+1. For example, a total of 5 puts the first entry's mobile button in
                ' the group and its landline button into the new popup.
                If ci.TelNo <> "" Then
                    intMaxMenuCount += 1
                    strKey = "SendTelNo_" & LastMenuKey
                    mtbTool = New ButtonTool(strKey)
                    LastMenuKey += 1
                    mtbTool.SharedProps.Caption = "Call " & ci.Description
                    m_htToolDynamicMenuItems.Add(strKey, New Tortenix.CoreV4.DynamicMenuItem(Tortenix.CoreV4.DynamicMenuItem.DynamicMenuTypeEnum.TelecomActionsPhone, ci, ""))
                    mtbTool.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText

                    mtbTool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Call16
                    mtbTool.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Call32

                    tbRecordCardBase.Tools.Add(mtbTool)

                    If intMobileCount <= 4 Or intMaxMenuCount = 1 Then
                        tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools.Add(mtbTool)
                        tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools(mtbTool.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True

                        ' Same size rule as for mobile buttons, applied to the shared index, so a
                        ' landline that is the first button overall is sized as first.
                        If (intMaxMenuCount = 1 And (intMobileCount = 1 Or intMobileCount > 3)) Or (intMaxMenuCount <= 2 And intMobileCount = 2) Then
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools(mtbTool.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large
                        Else
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools(mtbTool.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal
                        End If
                    Else
                        ' The popup is created here instead when the second button overall is a
                        ' landline, for instance when the first entry had only a mobile number.
                        If intMaxMenuCount = 2 Then
                            mnuTools = New PopupMenuTool("SendPhone_" & LastMenuKey)
                            LastMenuKey += 1

                            mnuTools.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
                            mnuTools.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Call16
                            mnuTools.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Call32
                            mnuTools.SharedProps.Caption = "Other Contacts"
                            tbRecordCardBase.Tools.Add(mnuTools)
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools.Add(mnuTools)
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Tools(mnuTools.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

                        End If
                        mnuTools.Tools.Add(mtbTool)
                        mnuTools.Tools(mtbTool.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
                        mnuTools.Tools(mtbTool.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal

                    End If
                    ' Repeated for each button, which has no further effect after the first.
                    tbRecordCardBase.Ribbon.Tabs("Communicate").Visible = True
                    tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Phone").Visible = True
                End If
            End If

        Next

    End Sub

#End Region


End Class
