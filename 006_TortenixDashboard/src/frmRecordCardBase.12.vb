' Builds the email buttons on the record card's ribbon from a list of communication entries. A
' counting pass first totals how many buttons will be made. Two creation passes then add an "Email
' ..." button for each entry addressed directly and an "Email Selection of ..." button for each
' selection entry, skipping blank addresses. Each button goes into tbRecordCardBase's tool
' collection and is registered in m_htToolDynamicMenuItems under the same key with a
' DynamicMenuItem recording its menu type and entry. The running total decides whether a button
' sits directly in the Communicate tab's Email group or in a popup menu, and LastMenuKey advances
' on every tool created so each gets a new key.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Definitions

Partial Public Class frmRecordCardBase
     Inherits Tortenix.CoreV4.frmBase


#Region "    Private Variables:: form Toolbars"

#End Region


#Region "    Private Methods:: Form Toolbars"

    ''' <summary>
    ''' ComInfoList must not be Nothing, and the ribbon must already have a "Communicate" tab with
    ''' an "Email" group, since both are looked up by key. An empty list, or one with only blank
    ''' addresses, adds nothing and leaves the tab's visibility as it was.
    ''' </summary>
    Private Sub BuildEmailMenus(ComInfoList As System.Collections.Generic.List(Of Tortenix.CoreV4.CommunicationInfo))
        Dim EmailCounter As Integer = 0
        Dim ButtonCounter As Integer = 0
        Dim MenuTool As PopupMenuTool = Nothing
        Dim EmailButton As ButtonTool
        Dim EmailKey As String

        For Each ComInfo As CommunicationInfo In ComInfoList

            ' An entry marked ToAndBySelection with an address is counted twice, here and in the
            ' next test, because it gets both a direct button and a selection button.
            ' ButtonCounter must equal what the two creation loops produce, or the layout rules
            ' below place buttons wrongly.
            If ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.NotSelection Or ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.ToAndBySelection Then
                If ComInfo.EmailAddress <> "" Then
                    ButtonCounter += 1
                End If
            End If

            If ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.BySelection Or ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.ToAndBySelection Then
                If ComInfo.EmailAddress <> "" Then
                    ButtonCounter += 1
                End If
            End If

        Next

        EmailKey = ""

        ' EmailCounter numbers the created buttons from 1, running on through both creation loops,
        ' while ButtonCounter stays fixed as the total.
        For Each ComInfo As CommunicationInfo In ComInfoList

            If ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.NotSelection Or ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.ToAndBySelection Then

                If ComInfo.EmailAddress <> "" Then
                    EmailCounter += 1

                    ' The key uses LastMenuKey before it is incremented, and the same key ties the
                    ' button to its DynamicMenuItem entry.
                    EmailKey = "Email_" & LastMenuKey
                    EmailButton = New ButtonTool(EmailKey)
                    LastMenuKey += 1
                    EmailButton.SharedProps.Caption = "Email " & ComInfo.Description

                    ' Direct-email items get an empty third argument, whereas selection items
                    ' below receive their caption.
                    m_htToolDynamicMenuItems.Add(EmailKey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.EmailOther, ComInfo, ""))
                    EmailButton.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
                    EmailButton.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Email16
                    EmailButton.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Email32

                    'TAKE CARE OF TOOLS
                    tbRecordCardBase.Tools.Add(EmailButton)

                    'TAKE CARE OF RIBBON
                    If ButtonCounter <= 4 Or EmailCounter = 1 Then
                        ' A button goes straight into the Email group when there are four or fewer
                        ' in total, or when it is the first one.
                        tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools.Add(EmailButton)
                        tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools(EmailButton.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
                        ' Worked sizes: with 1 or 2 buttons in total, each is Large. With 3, all
                        ' are Normal, because the first fails both tests. With 4, the first is
                        ' Large and the rest Normal. Above 4, only the first button is in the
                        ' group, and it is Large.
                        If (EmailCounter = 1 And (ButtonCounter = 1 Or ButtonCounter > 3)) Or (EmailCounter <= 2 And ButtonCounter = 2) Then
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools(EmailButton.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
                        Else
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools(EmailButton.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
                        End If
                    Else
                        ' Reached only when there are more than four buttons and this is not the
                        ' first. The second button creates the popup, which takes the next key and
                        ' shows Large. This button and every later one are then placed inside the
                        ' popup at Normal size. MenuTool is Nothing until that point.
                        If EmailCounter = 2 Then
                            'SAVE this for the second time through... this creates a Popup Button Stack and adds the last button
                            MenuTool = New PopupMenuTool("Email_" & LastMenuKey)
                            LastMenuKey += 1
                            MenuTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
                            MenuTool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Email16
                            MenuTool.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Email32
                            MenuTool.SharedProps.Caption = "Other Contacts"
                            tbRecordCardBase.Tools.Add(MenuTool)
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools.Add(MenuTool)
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools(MenuTool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
                        End If

                        MenuTool.Tools.Add(EmailButton)
                        MenuTool.Tools(EmailButton.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
                        MenuTool.Tools(EmailButton.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
                    End If

                    ' The tab and group are made visible only once at least one button has been
                    ' added.
                    tbRecordCardBase.Ribbon.Tabs("Communicate").Visible = True
                    tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Visible = True
                End If
            End If

        Next

        ' Mirrors the previous loop for entries marked BySelection or ToAndBySelection, without
        ' resetting EmailCounter.
        For Each ComInfo As CommunicationInfo In ComInfoList

            If ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.BySelection Or ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.ToAndBySelection Then

                If ComInfo.EmailAddress <> "" Then
                    EmailCounter += 1

                    EmailKey = "Email_" & LastMenuKey
                    EmailButton = New ButtonTool(EmailKey)
                    LastMenuKey += 1
                    ' For example, a Description of "Contact" gives the caption "Email Selection
                    ' of Contacts".
                    EmailButton.SharedProps.Caption = "Email Selection of " & ComInfo.Description & "s"

                    ' The caption is stored with the item as its third argument.
                    m_htToolDynamicMenuItems.Add(EmailKey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.EmailSelection, ComInfo, EmailButton.SharedProps.Caption))
                    EmailButton.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
                    EmailButton.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Email16
                    EmailButton.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Email32

                    'TAKE CARE OF TOOLS
                    tbRecordCardBase.Tools.Add(EmailButton)

                    'TAKE CARE OF RIBBON
                    If ButtonCounter <= 4 Or EmailCounter = 1 Then
                        tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools.Add(EmailButton)
                        tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools(EmailButton.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
                        If (EmailCounter = 1 And (ButtonCounter = 1 Or ButtonCounter > 3)) Or (EmailCounter <= 2 And ButtonCounter = 2) Then
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools(EmailButton.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
                        Else
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools(EmailButton.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
                        End If
                    Else
                        ' Because EmailCounter carries over, this popup is created only when this
                        ' loop's button is the second overall. If the direct loop already made two
                        ' or more buttons with more than four in total, MenuTool still holds the
                        ' "Other Contacts" popup, and selection buttons are added to it.
                        If EmailCounter = 2 Then
                            'SAVE this for the second time through... this creates a Popup Button Stack and adds the last button
                            MenuTool = New PopupMenuTool("Email_" & LastMenuKey)
                            LastMenuKey += 1
                            MenuTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
                            MenuTool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Email16
                            MenuTool.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Email32
                            MenuTool.SharedProps.Caption = "Selection of Contacts"
                            tbRecordCardBase.Tools.Add(MenuTool)
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools.Add(MenuTool)
                            tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Tools(MenuTool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
                        End If

                        ' The button is nested in whichever popup MenuTool currently refers to, at
                        ' Normal size.
                        MenuTool.Tools.Add(EmailButton)
                        MenuTool.Tools(EmailButton.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
                        MenuTool.Tools(EmailButton.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
                    End If

                    tbRecordCardBase.Ribbon.Tabs("Communicate").Visible = True
                    tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Email").Visible = True
                End If
            End If

        Next

    End Sub

#End Region


End Class
