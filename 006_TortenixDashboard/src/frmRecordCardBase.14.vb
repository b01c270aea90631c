' Builds the SMS buttons on the record card's Communicate ribbon, and uses reflection over
' RecordCardDTO to resolve the captions, recipient IDs and field values that dynamic communication
' menu items need. BuildSMSList creates one ButtonTool for each qualifying CommunicationInfo, keys
' it from the shared LastMenuKey counter, and records a DynamicMenuItem under that key in
' m_htToolDynamicMenuItems so a clicked tool can be mapped back to its item. GetMenuName,
' GetRecipientID and GetFieldValue all find the contact the same way. They read the RecordCardDTO
' property named by ContactPropertyName, going through tblParent.tblContact when isParent is set,
' and fall back to the record card itself when no contact property is named.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Reflection
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.DataProxy.V4


Partial Public Class frmRecordCardBase
	Inherits Tortenix.CoreV4.frmBase

	''' <summary>
	''' Adds "Text" buttons for entries whose menu type is Text or Both, then "Text Selection of"
	''' buttons for Selection or Both, skipping any entry with an empty SMSNo; an empty list adds
	''' nothing and leaves the tab's visibility untouched.
	''' </summary>
	Private Sub BuildSMSList(ByVal ComInfoList As List(Of Tortenix.CoreV4.CommunicationInfo))
		Dim tool As ButtonTool
		Dim intCount As Integer = 0
		Dim popTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = Nothing
		Dim intRecipientCount As Integer = 0
		Dim sToolKey As String = ""

		' A Both entry passes the test in this loop and in the next one, so it counts as two
		' recipients, matching the two buttons it receives below.
		For Each ComInfo In ComInfoList
			If ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Text Or
			 ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Both Then
				If ComInfo.SMSNo <> "" Then intRecipientCount = intRecipientCount + 1
			End If
		Next
		For Each ComInfo In ComInfoList
			If ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Selection Or
			 ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Both Then
				If ComInfo.SMSNo <> "" Then intRecipientCount = intRecipientCount + 1
			End If
		Next

		' intCount and popTool carry over into the Selection loop, so Selection buttons continue
		' the layout that the Text buttons started rather than starting a fresh one.
		For Each ComInfo In ComInfoList
			If ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Text Or
			 ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Both Then
				If ComInfo.SMSNo <> "" Then
					intCount = intCount + 1
					' LastMenuKey is incremented after every key is taken, which keeps keys
					' unique; a repeated key would make the Add into m_htToolDynamicMenuItems
					' throw.
					sToolKey = "SendSMS_" & LastMenuKey
					tool = New ButtonTool(sToolKey)
					LastMenuKey = LastMenuKey + 1
					tool.SharedProps.Caption = "Text " & ComInfo.Description
					' The empty caption mask makes GetMenuName build the display name from the
					' contact's fields.
					m_htToolDynamicMenuItems.Add(sToolKey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.Text, ComInfo, ""))

					tool.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
					tool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Text16
					tool.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Text32
					tbRecordCardBase.Tools.Add(tool)

					' With four or fewer recipients every button goes straight onto the SMS group;
					' with more, only the first does and the rest go into an "Other Contacts"
					' popup. For example, with 6 recipients, button 1 sits on the group and
					' buttons 2 to 6 sit in the popup.
					If intRecipientCount <= 4 Or intCount = 1 Then
						tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools.Add(tool)
						tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools(tool.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
						' Worked sizes: with 1 recipient the button is Large; with 2 both are
						' Large; with 3 all are Normal; with 4 the first is Large and the other
						' three Normal; with more than 4 the first is Large.
						If (intCount = 1 And (intRecipientCount = 1 Or intRecipientCount > 3)) Or
						  (intCount <= 2 And (intRecipientCount = 2)) Then
							tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools(tool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
						Else
							tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools(tool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
						End If

					Else
						' This branch is reached only when there are more than 4 recipients and
						' intCount is at least 2, so its first visit always has intCount = 2 and
						' popTool is created before any button is added to it. The popup uses up a
						' LastMenuKey value but is not recorded in m_htToolDynamicMenuItems.
						If intCount = 2 Then
							popTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("SendSMS_" & LastMenuKey)
							LastMenuKey = LastMenuKey + 1
							popTool.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
							popTool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Text16
							popTool.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Text32
							popTool.SharedProps.Caption = "Other Contacts"
							tbRecordCardBase.Tools.Add(popTool)
							tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools.Add(popTool)
							tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools(popTool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
						End If
						popTool.Tools.Add(tool)
						popTool.Tools(tool.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
						popTool.Tools(tool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal

					End If
					' The tab and group are made visible only once a button has actually been
					' added.
					tbRecordCardBase.Ribbon.Tabs("Communicate").Visible = True
					tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Visible = True

				End If
			End If
		Next
		For Each ComInfo In ComInfoList
			If ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Selection Or
			 ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Both Then
				If ComInfo.SMSNo <> "" Then
					intCount = intCount + 1
					sToolKey = "SendSMS_" & LastMenuKey
					tool = New ButtonTool(sToolKey)
					LastMenuKey = LastMenuKey + 1
					tool.SharedProps.Caption = "Text Selection of " & ComInfo.Description & "s"
					' The caption is stored as the CaptionMask, and because TextSelectionOf is not
					' among GetMenuName's listed types, GetMenuName returns this caption
					' unchanged.
					m_htToolDynamicMenuItems.Add(sToolKey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.TextSelectionOf, ComInfo, tool.SharedProps.Caption))

					tool.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
					tool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Text16
					tool.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Text32
					tbRecordCardBase.Tools.Add(tool)

					If intRecipientCount <= 4 Or intCount = 1 Then
						tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools.Add(tool)
						tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools(tool.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
						If (intCount = 1 And (intRecipientCount = 1 Or intRecipientCount > 3)) Or
						  (intCount <= 2 And (intRecipientCount = 2)) Then
							tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools(tool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
						Else
							tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools(tool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
						End If

					Else
						If intCount = 2 Then
							popTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("SendSMS_" & LastMenuKey)
							LastMenuKey = LastMenuKey + 1
							popTool.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
							popTool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Text16
							popTool.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Text32
							popTool.SharedProps.Caption = "Other Contacts"
							tbRecordCardBase.Tools.Add(popTool)
							tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools.Add(popTool)
							tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Tools(popTool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
						End If
						popTool.Tools.Add(tool)
						popTool.Tools(tool.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
						popTool.Tools(tool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal

					End If
					tbRecordCardBase.Ribbon.Tabs("Communicate").Visible = True
					tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("SMS").Visible = True

				End If
			End If
		Next


	End Sub
	''' <summary>
	''' Builds a display name by choosing a template of {Property} placeholders, adding a verb
	''' prefix, and then replacing each placeholder by reflection from the contact or from
	''' RecordCardDTO. Any exception while filling placeholders yields "".
	''' </summary>
	Private Function GetMenuName(ByVal DynamicMenuItem As DynamicMenuItem) As String
		'The menu item has two pieces of info.  The DynamicMenuType and its Sender DTO.
		'Depending on the menu type, we know which table the menu is based upon (sometimes multiple menu based on a recordcard type
		' SO...when determine the recipient, here we decide which Contact table is the recipient of the menu.

		Select Case DynamicMenuItem.DynamicMenuType
			Case DynamicMenuItem.DynamicMenuTypeEnum.Full,
			 DynamicMenuItem.DynamicMenuTypeEnum.Label,
			 DynamicMenuItem.DynamicMenuTypeEnum.Email,
			 DynamicMenuItem.DynamicMenuTypeEnum.Text,
			 DynamicMenuItem.DynamicMenuTypeEnum.Mobile,
			 DynamicMenuItem.DynamicMenuTypeEnum.LabelSelection,
			 DynamicMenuItem.DynamicMenuTypeEnum.EmailSelection,
			 DynamicMenuItem.DynamicMenuTypeEnum.FullSelection,
			 DynamicMenuItem.DynamicMenuTypeEnum.MobileSelection,
			 DynamicMenuItem.DynamicMenuTypeEnum.MailMerge,
			 DynamicMenuItem.DynamicMenuTypeEnum.MailMergeSelection
				Dim strDefaultName As String = ""
				Dim ComInfo As CommunicationInfo = DynamicMenuItem.CommunicationInfo
				Dim prop As System.Reflection.PropertyInfo
				If Not ComInfo Is Nothing Then
					' A mask that contains "{" is used as the whole template, so no default name
					' and no prefix are added to it.
					If InStr(1, DynamicMenuItem.CaptionMask, "{") > 0 Then
						strDefaultName = DynamicMenuItem.CaptionMask
					Else
						If ComInfo.IndividualCompareColumn <> "" Then
							prop = Me.RecordCardDTO.GetType.GetProperty(ComInfo.IndividualCompareColumn)
							' The column names a Boolean property on RecordCardDTO; when it is
							' True the contact is addressed by its single ContactName field rather
							' than by its name parts.
							Dim bIndividualName As Boolean = CBool(prop.GetValue(Me.RecordCardDTO, Nothing))
							If bIndividualName = True Then
								strDefaultName = "{ContactName}"
							Else
								' If both Title and FirstName are empty the template stays empty,
								' so the result is just the prefix.
								If ComInfo.Title <> "" Then
									strDefaultName = "{Title} {FirstName} {LastName}"
								ElseIf ComInfo.FirstName <> "" Then
									strDefaultName = "{FirstName} {LastName}"
								End If
							End If
						Else
							If ComInfo.Title <> "" Then
								strDefaultName = "{Title} {FirstName} {LastName}"
							ElseIf ComInfo.FirstName <> "" Then
								strDefaultName = "{FirstName} {LastName}"
							Else
								strDefaultName = "{ContactName}"
							End If
						End If


						' A non-empty mask without "{" becomes the prefix. Otherwise the prefix
						' depends on the type, and types such as EmailSelection and
						' MobileSelection get none.
						If DynamicMenuItem.CaptionMask <> "" Then
							strDefaultName = DynamicMenuItem.CaptionMask & " " & strDefaultName
						Else
							Select Case DynamicMenuItem.DynamicMenuType
								Case DynamicMenuItem.DynamicMenuTypeEnum.Full,
								 DynamicMenuItem.DynamicMenuTypeEnum.FullSelection
									strDefaultName = "Write to " & strDefaultName
								Case DynamicMenuItem.DynamicMenuTypeEnum.Label, DynamicMenuItem.DynamicMenuTypeEnum.LabelSelection
									strDefaultName = "Label for " & strDefaultName
								Case DynamicMenuItem.DynamicMenuTypeEnum.MailMerge, DynamicMenuItem.DynamicMenuTypeEnum.MailMergeSelection
									strDefaultName = "Mail Merge " & strDefaultName
								Case DynamicMenuItem.DynamicMenuTypeEnum.Email
									strDefaultName = "Email " & strDefaultName
								Case DynamicMenuItem.DynamicMenuTypeEnum.Text
									strDefaultName = "Text " & strDefaultName
								Case Else
									'do nothing
							End Select
						End If
					End If
					' ContactObject stays Nothing when no contact property is named or when the
					' parent has no record; the placeholder loop treats these two cases
					' differently.
					Dim ContactObject As tblContact = Nothing
					If ComInfo.ContactPropertyName <> "" Then
						prop = Me.RecordCardDTO.GetType.GetProperty(ComInfo.ContactPropertyName)
						If ComInfo.isParent Then
							Dim objParent As tblParent = CType(prop.GetValue(Me.RecordCardDTO, Nothing), tblParent)
							If Not objParent Is Nothing Then
								ContactObject = objParent.tblContact
							End If
						Else
							ContactObject = CType(prop.GetValue(Me.RecordCardDTO, Nothing), tblContact)
						End If
					End If

					' Each pass replaces the first placeholder and then searches again from the
					' start, so the loop ends only when no "{" remains.
					Dim iStrPos = InStr(1, strDefaultName, "{")
					Try
						Do While iStrPos <> 0
							' The search always takes the first "}", which pairs it correctly with
							' the first "{" when placeholders are neither nested nor out of order.
							Dim iEndPos As Integer = InStr(1, strDefaultName, "}")
							Dim sBetween As String = Mid(strDefaultName, iStrPos + 1, iEndPos - iStrPos - 1)
							' Without a contact property, placeholders are read from RecordCardDTO
							' itself; a missing property there raises an exception, which turns
							' the result into "".
							If ComInfo.ContactPropertyName = "" Then
								prop = Me.RecordCardDTO.GetType.GetProperty(sBetween)
								strDefaultName = Mid(strDefaultName, 1, iStrPos - 1) & prop.GetValue(Me.RecordCardDTO, Nothing) & Mid(strDefaultName, iEndPos + 1)
							Else
								If ContactObject Is Nothing Then
									' A named contact that is absent replaces the entire caption,
									' prefix included, with a marker such as "(Description N/A)".
									strDefaultName = String.Format("({0} N/A)", ComInfo.Description)
									Exit Do
								Else
									prop = ContactObject.GetType.GetProperty(sBetween)
									If prop Is Nothing Then
										strDefaultName = Mid(strDefaultName, 1, iStrPos - 1) & "(Unknown)" & Mid(strDefaultName, iEndPos + 1)
									Else
										Dim strText As String = prop.GetValue(ContactObject, Nothing)
										If strText <> "" Then
											strDefaultName = Mid(strDefaultName, 1, iStrPos - 1) & strText & Mid(strDefaultName, iEndPos + 1)
										Else
											' An empty value removes the placeholder together with
											' the character after it, which is usually the
											' separating space. For example, "Write to {Title}
											' {FirstName} {LastName}" with no Title becomes "Write
											' to {FirstName} {LastName}".
											strDefaultName = Mid(strDefaultName, 1, iStrPos - 1) & Mid(strDefaultName, iEndPos + 2)
										End If
									End If
								End If

							End If
							iStrPos = InStr(1, strDefaultName, "{")
						Loop

						Select Case DynamicMenuItem.DynamicMenuType
							Case DynamicMenuItem.DynamicMenuTypeEnum.Mobile
								' The suffix is added after substitution, so it also follows an
								' "N/A" caption.
								strDefaultName = strDefaultName & " (mobile)"
							Case Else
								'do nothing
						End Select

						Return strDefaultName
					Catch ex As Exception
						Return ""
					End Try
				Else
					'now do recipient
					strDefaultName = DynamicMenuItem.CaptionMask
					' Without CommunicationInfo, every placeholder in the mask is filled from
					' RecordCardDTO, and a mask without "{" is returned as it stands.
					Dim iStrPos As Integer = InStr(1, strDefaultName, "{")
					Try
						Do While iStrPos <> 0
							Dim iEndPos As Integer = InStr(1, strDefaultName, "}")
							Dim sBetween As String = Mid(strDefaultName, iStrPos + 1, iEndPos - iStrPos - 1)
							prop = Me.RecordCardDTO.GetType.GetProperty(sBetween)
							strDefaultName = Mid(strDefaultName, 1, iStrPos - 1) & prop.GetValue(Me.RecordCardDTO, Nothing) & Mid(strDefaultName, iEndPos + 1)
							iStrPos = InStr(1, strDefaultName, "{")
						Loop
						Return strDefaultName
					Catch ex As Exception
						Return ""
					End Try
				End If
		End Select
		' Menu types outside the listed set, for example TextSelectionOf, get their CaptionMask
		' back unchanged.
		Return DynamicMenuItem.CaptionMask
	End Function
	''' <summary>
	''' Returns the Guid that identifies who receives the item. That is the record card's own
	''' RecordCardID when no contact property is involved, and otherwise the resolved contact's
	''' ContactID.
	''' </summary>
	Private Function GetRecipientID(ByVal DynamicMenuItem As DynamicMenuItem) As Guid
		Dim prop As PropertyInfo
		Dim objContact As DataObject.Models.tblContact = Nothing
		Dim strRecipientIDName As String = ""
		If Not DynamicMenuItem.CommunicationInfo Is Nothing Then
			strRecipientIDName = DynamicMenuItem.CommunicationInfo.RecipientIDColumn
			If DynamicMenuItem.CommunicationInfo.ContactPropertyName <> "" Then
				prop = Me.RecordCardDTO.GetType.GetProperty(DynamicMenuItem.CommunicationInfo.ContactPropertyName)
				If DynamicMenuItem.CommunicationInfo.isParent Then
					Dim objParent As DataObject.Models.tblParent = CType(prop.GetValue(Me.RecordCardDTO, Nothing), tblParent)
					If Not objParent Is Nothing Then
						objContact = objParent.tblContact
					End If
				Else
					objContact = CType(prop.GetValue(Me.RecordCardDTO, Nothing), tblContact)
				End If
				strRecipientIDName = "ContactID"
			End If
		End If

		' Both fallbacks land here: an item without CommunicationInfo, and one that names no
		' contact property.
		If DynamicMenuItem.CommunicationInfo Is Nothing OrElse DynamicMenuItem.CommunicationInfo.ContactPropertyName = "" Then
			Return Me.RecordCardDTO.RecordCardID
		End If
		If objContact Is Nothing Then
			' Returning Nothing from a Guid function gives Guid.Empty, which is how a missing
			' contact or parent is signalled to the caller.
			Return Nothing
		End If
		' On this path strRecipientIDName has been set to "ContactID", so the ID is always read
		' from the contact's ContactID property.
		prop = (objContact.GetType.GetProperty(strRecipientIDName))
		Dim ID As Guid = prop.GetValue(objContact, Nothing)
		Return ID
	End Function
	''' <summary>
	''' Reads fldName from the resolved contact, or from RecordCardDTO when ContactPropertyName is
	''' empty. The function returns Nothing when the contact or its parent is absent.
	''' </summary>
	Private Function GetFieldValue(ContactPropertyName As String, fldName As String, isParent As Boolean) As Object
		Dim prop As PropertyInfo
		If ContactPropertyName = "" Then
			prop = Me.RecordCardDTO.GetType.GetProperty(fldName)
			Return prop.GetValue(Me.RecordCardDTO, Nothing)
		Else
			prop = Me.RecordCardDTO.GetType.GetProperty(ContactPropertyName)
			Dim objContact As DataObject.Models.tblContact = Nothing
			If isParent Then
				Dim objParent As DataObject.Models.tblParent = prop.GetValue(Me.RecordCardDTO, Nothing)
				If Not objParent Is Nothing Then
					objContact = objParent.tblContact
				End If
			Else
				objContact = prop.GetValue(Me.RecordCardDTO, Nothing)
			End If
			If objContact Is Nothing Then
				Return Nothing
			End If
			prop = objContact.GetType.GetProperty(fldName)
			If prop Is Nothing Then
				' A field that the contact type does not have yields the same "(Unknown)" marker
				' that GetMenuName uses, instead of an exception.
				Return "(Unknown)"
			Else
				Return prop.GetValue(objContact, Nothing)
			End If
		End If
	End Function
End Class
