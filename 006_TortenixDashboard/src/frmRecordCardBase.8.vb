' Partial form members that build the record card's ribbon menus and guard saving when the card is
' closed or changed. RequestUpdate moves focus off the current control, asks the user whether to
' save, then runs update, validate, lookup sync and user-data steps in that order.
' AddPrintMenuItem and BuildExtractMenus create ButtonTools with keys made unique by the shared
' LastMenuKey counter. They record each button in m_htToolDynamicMenuItems under the same key,
' which is how a click is later tied to its DynamicMenuItem.
' DefineCommunicationAndExtractMenuItems loads the documents stored under this card's function
' key, sorts them by type and scope, and hands the lists to the label, write, Word, email, SMS and
' phone menu builders.
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.CoreV4


Partial Public Class frmRecordCardBase
    Inherits frmBase

#Region "New Ribbon Handlers"


    ''' <summary>
    ''' Returns True when the caller may go on, because nothing was changed, the changes were saved,
    ''' or the user chose to discard them. Returns False when the save was cancelled, failed
    ''' validation, failed in UpdateOK, or threw an exception.
    ''' </summary>
    Public Overridable Function RequestUpdate() As Boolean
        Try
            ' An unmodified card returns True at once, with no prompt and no focus change.
            If Modified Then
                'Always force focus off active control and move up 1 so the focus leave event is executed and any validation required is performed
                Me.ProcessTabKey(True)
                ' CancelUpdate is checked only after the focus move, so anything the leave
                ' handlers set is already in place before the user is asked about saving.
                If CancelUpdate = True Then
                    Return False
                End If
                ' Only Yes, No and Cancel are handled here; any other result drops out of the
                ' Select to the end of the function, which returns the default False.
                Select Case CoreV4.CoreFunctions.Question("Save Changes", "Save Changes", True)
                    Case DialogResult.Yes
                        'If focus moves out of ctl, call update routine
                        UpdateData()
                        ' UpdateData must run before ValidateData so the validation sees the
                        ' values just copied from the controls; an empty string means the data is
                        ' valid.
                        Dim sErrorMessage As String = ValidateData()
                        If sErrorMessage = "" Then
                            ' If UpdateOK fails, Modified stays True, so the card is still treated
                            ' as unsaved on the next request.
                            If UpdateOK() = True Then
                                'Before Calling UpdateLookup force user to save any changes - so a record is guaranteed to exist
                                SyncLookupView(Me.RecordCardDTO.RecordCardID)
                                'After the record has been updated and the lookup updated, update the UserView table
                                UpdateUserData()
                                ' Modified is cleared only after the save, lookup sync and
                                ' user-data update have all run.
                                Modified = False
                                Return True
                            Else

                                Return False
                            End If
                        Else
                            ' The validation text is shown with this form's function key, and
                            ' False keeps the card open with its edits intact.
                            CoreV4.CoreFunctions.ShowErrorMessage(sErrorMessage, Me.m_FunctionKey)
                            Return False
                        End If
                    Case DialogResult.No
                        ' Choosing No drops the edits by clearing the flag and lets the caller go
                        ' ahead, just as a successful save does.
                        Modified = False
                        Return True
                    Case DialogResult.Cancel
                        Return False
                End Select
            Else
                Return True
            End If
        Catch
            ' Any exception anywhere in the sequence, including from the prompt or the save
            ' routines, blocks the caller by returning False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The base version takes no action on the click and returns False; derived forms override it
    ''' with their own toolbar handling.
    ''' </summary>
    Public Overridable Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Return False
    End Function

#End Region

#Region "New Ribbon additional forms base add print menu"

    ''' <summary>
    ''' Adds one large button for a report function to a named group on the Print tab and to the
    ''' right-hand area of the application menu. It does nothing when PrintFunctionKey is not in
    ''' Common.LoadedFunctionList. The delegate is stored with the menu item so the report
    ''' parameters can be gathered when the button is used.
    ''' </summary>
    Public Sub AddPrintMenuItem(PrintFunctionKey As String, MenuDsc As String, MenuSubDsc As String, RibbonGroup As String, dGetReportParameters As [Delegate], Optional printEnabled As Boolean = True)
        Dim liPrintFunctionInfo As FunctionInfo
        Dim bIcon As ButtonTool
        Dim sFunctionIcon As String

        If Common.LoadedFunctionList.ContainsKey(PrintFunctionKey) Then
            liPrintFunctionInfo = Common.LoadedFunctionList(PrintFunctionKey)
            sFunctionIcon = liPrintFunctionInfo.IconName
            ' if no icon for this function use the function key as the icon name
            If sFunctionIcon = "" Then
                ' For example, a function key "Report" with an empty IconName looks up resources
                ' "Report16" and "Report32"; ResourceManager.GetObject gives Nothing for a missing
                ' name, which leaves the button without an image.
                sFunctionIcon = PrintFunctionKey
            End If

            ' determine button key
            Dim buttonToolKey As String = PrintFunctionKey & "_" & LastMenuKey
            ' With LastMenuKey at 3 and key "Report", the tool key is "Report_3" and the counter
            ' then moves to 4, so adding the same report twice still gives two distinct keys.
            bIcon = New ButtonTool(buttonToolKey)
            'Add Print Item
            LastMenuKey += 1
            bIcon.SharedProps.Caption = MenuDsc

            ' need to add print menu item to the htTOOLDynamicMenuItemsList
            Dim dmi As New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.MENU_EXTRACT_REPORT, PrintFunctionKey, bIcon.SharedProps.Caption, New Object() {dGetReportParameters})
            ' The dynamic-menu entry uses exactly the tool key, which is what links a clicked
            ' button back to its report function and parameter delegate.
            m_htToolDynamicMenuItems.Add(buttonToolKey, dmi)

            bIcon.SharedProps.DescriptionOnMenu = MenuSubDsc
            bIcon.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
            bIcon.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.ResourceManager.GetObject(sFunctionIcon & "16")
            bIcon.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.ResourceManager.GetObject(sFunctionIcon & "32")
            bIcon.SharedProps.Enabled = printEnabled

            ' The tool must be in the toolbar manager's Tools collection before a ribbon group or
            ' the application menu can hold an instance of it.
            tbRecordCardBase.Tools.Add(bIcon)
            ' The group is created on first use, so several print items that pass the same
            ' RibbonGroup name share one group.
            If Not tbRecordCardBase.Ribbon.Tabs("Print").Groups.Exists(RibbonGroup) Then
                tbRecordCardBase.Ribbon.Tabs("Print").Groups.Add(RibbonGroup)
            End If
            tbRecordCardBase.Ribbon.Tabs("Print").Groups(RibbonGroup).Tools.Add(bIcon)
            tbRecordCardBase.Ribbon.Tabs("Print").Groups(RibbonGroup).Tools(bIcon.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
            tbRecordCardBase.Ribbon.ApplicationMenu.ToolAreaRight.Tools.AddTool(bIcon.Key)
            ' Instance properties such as visibility and size are set on the group's copy of the
            ' tool, while caption, images and Enabled sit on SharedProps and apply to every place
            ' the tool appears.
            tbRecordCardBase.Ribbon.Tabs("Print").Groups(RibbonGroup).Tools(bIcon.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large
            ' The Print tab and the group are made visible here, so they show only once at least
            ' one print item has been added.
            tbRecordCardBase.Ribbon.Tabs("Print").Visible = True
            tbRecordCardBase.Ribbon.Tabs("Print").Groups(RibbonGroup).Visible = True
        End If
    End Sub


#End Region
#Region "Global Modular Variables"

#End Region
#Region "Access to Form Properties - via Getters/Setters"

#End Region

#Region "New Ribbon additional forms - pass off requested extract information event to child forms"

    ''' <summary>
    ''' Adds two large buttons to the Data tab's Extract group: one to extract the current record
    ''' and one to extract a selection of records. The "Data" tab and its "Extract" group are looked
    ''' up by name and not created here, so they must already exist on tbRecordCardBase.
    ''' </summary>
    Private Sub BuildExtractMenus(ByVal ComInfoList As List(Of CommunicationInfo), ExtractSingleDesc As String, ExtractPluralDesc As String)

        Dim bExtract As ButtonTool

        Dim toolKey As String

        'WORKAROUND for infragistics tab bug
        toolKey = "Extract_" & LastMenuKey
        bExtract = New ButtonTool(toolKey)
        LastMenuKey += 1

        bExtract.SharedProps.Caption = "Extract details for " & ExtractSingleDesc

        ' need to add menu item to the htTOOLDynamicMenuItemsList
        If ComInfoList Is Nothing OrElse ComInfoList.Count = 0 Then
            Dim dmi As New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.MENU_EXTRACT_DATA, bExtract.SharedProps.Caption)
            m_htToolDynamicMenuItems.Add(toolKey, dmi)
        Else
            Dim dmi As New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.MENU_EXTRACT_DATA, ComInfoList.Item(0), bExtract.SharedProps.Caption)
            m_htToolDynamicMenuItems.Add(toolKey, dmi)
        End If

        tbRecordCardBase.Tools.Add(bExtract)
        tbRecordCardBase.Ribbon.Tabs("Data").Groups("Extract").Tools.Add(bExtract)
        tbRecordCardBase.Ribbon.Tabs("Data").Groups("Extract").Tools(bExtract.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True

        bExtract.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        tbRecordCardBase.Ribbon.Tabs("Data").Groups("Extract").Tools(bExtract.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        bExtract.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.ExtractData16
        bExtract.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.ExtractData32

        tbRecordCardBase.Ribbon.Tabs("Data").Visible = True
        tbRecordCardBase.Ribbon.Tabs("Data").Groups("Extract").Visible = True

        'WORKAROUND for infragistics tab bug
        toolKey = "Extract_" & LastMenuKey
        ' The second button takes a fresh key from the counter, so it never shares a key with the
        ' single-record button made just before it.
        bExtract = New ButtonTool(toolKey)
        LastMenuKey += 1

        bExtract.SharedProps.Caption = "Extract details for a Selection Of " & ExtractPluralDesc

        ' need to add menu item to the htTOOLDynamicMenuItemsList
        If ComInfoList Is Nothing OrElse ComInfoList.Count = 0 Then
            ' This item is typed MENU_EXTRACT_COLLECTION_DATA rather than MENU_EXTRACT_DATA, which
            ' separates the selection extract from the single-record extract.
            Dim dmi As New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.MENU_EXTRACT_COLLECTION_DATA, bExtract.SharedProps.Caption)
            m_htToolDynamicMenuItems.Add(toolKey, dmi)
        Else
            Dim dmi As New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.MENU_EXTRACT_COLLECTION_DATA, ComInfoList.Item(0), bExtract.SharedProps.Caption)
            m_htToolDynamicMenuItems.Add(toolKey, dmi)
        End If

        tbRecordCardBase.Tools.Add(bExtract)
        tbRecordCardBase.Ribbon.Tabs("Data").Groups("Extract").Tools.Add(bExtract)
        tbRecordCardBase.Ribbon.Tabs("Data").Groups("Extract").Tools(bExtract.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True

        bExtract.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        tbRecordCardBase.Ribbon.Tabs("Data").Groups("Extract").Tools(bExtract.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        bExtract.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.ExtractData16
        bExtract.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.ExtractData32

        tbRecordCardBase.Ribbon.Tabs("Data").Visible = True
        tbRecordCardBase.Ribbon.Tabs("Data").Groups("Extract").Visible = True

    End Sub

    ''' <summary>
    ''' Stores the descriptions and communication list in form fields, then builds every
    ''' communication and extract menu for this card. The extract menus are always built. The label,
    ''' write, Word, email, SMS and phone menus are built only when ComInfoList is not Nothing,
    ''' subject to further checks below.
    ''' </summary>
    Public Sub DefineCommunicationAndExtractMenuItems(ByVal ExtractSingleDesc As String, ByVal ExtractPluralDesc As String, ByVal ComInfoList As List(Of CommunicationInfo))

        Dim iAddressCount As Integer = 0
        Dim iDocCount As Integer = 0

        m_ExtractSingleDesc = ExtractSingleDesc
        m_ExtractPluralDesc = ExtractPluralDesc
        m_ComInfoList = ComInfoList

        ' Documents are found by a path built from the function key; for example, key "Cust" gives
        ' "RecordCards\Cust\".
        Dim sDocBasePath As String = "RecordCards\" & m_FunctionKey & "\"

        ' the letters need to go somewhere they can be found/stored so they go to the master database
        Dim liAllDocumentsWordList As New List(Of dtoDocumentLookup)
        Dim liAllDocumentsWriteList As New List(Of dtoDocumentLookup)
        Dim liAllDocumentsLabelList As New List(Of dtoDocumentLookup)
        Dim liCommonDocumentsWordList As New List(Of dtoDocumentLookup)
        Dim liCommonDocumentsWriteList As New List(Of dtoDocumentLookup)
        Dim liCommonDocumentsLabelList As New List(Of dtoDocumentLookup)

        Dim letterCollection As New List(Of dtoDocumentLookup)

        Using dm As New DocumentManager(Common.ConnectionKey)
            letterCollection = dm.DocumentLookupByPath(sDocBasePath)
        End Using

        ' spin through the letters. We are basicly sorting them into lists based upon type and commonm, multiple, or single designations
        Dim sDocCommonPath As String = sDocBasePath & "Common\"
        Dim sDocSinglePath As String = sDocBasePath & "Single\"
        Dim sDocMultiplePath As String = sDocBasePath & "Multiple\"
        ' Common documents go into both the All and Common lists. Multiple documents are
        ' candidates for the All lists only, and Single documents for the Common lists only. A
        ' document flagged as none of these is not placed in any list. DOCX and DOTX templates
        ' both feed the Word lists.
        For Each doc As dtoDocumentLookup In letterCollection
            If doc.isCommon = True Then
                Select Case doc.DocumentType
                    Case CoreEnums.DocumentTypeEnum.DOC_LABELS
                        liAllDocumentsLabelList.Add(doc)
                        liCommonDocumentsLabelList.Add(doc)
                        Exit Select
                    Case CoreEnums.DocumentTypeEnum.DOC_TRANSFORM
                        liAllDocumentsWriteList.Add(doc)
                        liCommonDocumentsWriteList.Add(doc)
                        Exit Select
                    Case CoreEnums.DocumentTypeEnum.DOC_TRANSFORM_DOCX
                        liAllDocumentsWordList.Add(doc)
                        liCommonDocumentsWordList.Add(doc)
                        Exit Select
                    Case CoreEnums.DocumentTypeEnum.DOC_TRANSFORM_DOTX
                        liAllDocumentsWordList.Add(doc)
                        liCommonDocumentsWordList.Add(doc)
                        Exit Select
                End Select
            Else
                ' Common wins over the other flags: isMultiple and isSingle are only looked at
                ' when isCommon is False, and Multiple is tested before Single.
                If doc.isMultiple = True Then
                    Select Case doc.DocumentType
                        Case CoreEnums.DocumentTypeEnum.DOC_LABELS
                            ' The Contains checks keep a document that is already in a list from
                            ' being added again.
                            If Not liAllDocumentsLabelList.Contains(doc) Then
                                liAllDocumentsLabelList.Add(doc)
                            End If
                            Exit Select
                        Case CoreEnums.DocumentTypeEnum.DOC_TRANSFORM
                            If Not liAllDocumentsWriteList.Contains(doc) Then
                                liAllDocumentsWriteList.Add(doc)
                            End If
                            Exit Select
                        Case CoreEnums.DocumentTypeEnum.DOC_TRANSFORM_DOCX
                            If Not liAllDocumentsWriteList.Contains(doc) Then
                                liAllDocumentsWordList.Add(doc)
                            End If
                            Exit Select
                        Case CoreEnums.DocumentTypeEnum.DOC_TRANSFORM_DOTX
                            If Not liAllDocumentsWordList.Contains(doc) Then
                                liAllDocumentsWordList.Add(doc)
                            End If
                            Exit Select
                    End Select
                ElseIf doc.isSingle = True Then
                    Select Case doc.DocumentType
                        Case CoreEnums.DocumentTypeEnum.DOC_LABELS
                            If Not liCommonDocumentsLabelList.Contains(doc) Then
                                liCommonDocumentsLabelList.Add(doc)
                            End If
                            Exit Select
                        Case CoreEnums.DocumentTypeEnum.DOC_TRANSFORM
                            If Not liCommonDocumentsWriteList.Contains(doc) Then
                                liCommonDocumentsWriteList.Add(doc)
                            End If
                            Exit Select
                        Case CoreEnums.DocumentTypeEnum.DOC_TRANSFORM_DOCX
                            If Not liCommonDocumentsWriteList.Contains(doc) Then
                                liCommonDocumentsWordList.Add(doc)
                            End If
                            Exit Select
                        Case CoreEnums.DocumentTypeEnum.DOC_TRANSFORM_DOTX
                            If Not liCommonDocumentsWordList.Contains(doc) Then
                                liCommonDocumentsWordList.Add(doc)
                            End If
                            Exit Select
                    End Select
                End If
            End If
        Next

        ' after creating the lists of letters, build the menus
        ' build extract menus handles all three extractable entities at once

        BuildExtractMenus(ComInfoList, ExtractSingleDesc, ExtractPluralDesc)

        If Not ComInfoList Is Nothing Then

            For Each NewComInfo As CommunicationInfo In ComInfoList

                ' MenuTypeSelection 0 counts as mailing addresses, 1 as contact numbers, and 2 as
                ' both. An entry with value 2 and a non-empty AddressLine1 therefore adds 2 to
                ' iAddressCount, and entries with an empty AddressLine1 add nothing.
                If NewComInfo.MenuTypeSelection = 0 Or NewComInfo.MenuTypeSelection = 2 Then          ' Mailing Addresses
                    If NewComInfo.AddressLine1 <> "" Then
                        iAddressCount = iAddressCount + 1
                    End If
                End If

                If NewComInfo.MenuTypeSelection = 1 Or NewComInfo.MenuTypeSelection = 2 Then ' Contact numbers
                    If NewComInfo.AddressLine1 <> "" Then
                        iAddressCount = iAddressCount + 1
                    End If
                End If

            Next

            ' Label, write and Word menus are skipped entirely when no entry was counted.
            If iAddressCount <> 0 Then

                BuildLabelMenus(ComInfoList, iAddressCount, iDocCount, liAllDocumentsLabelList, liCommonDocumentsLabelList, ExtractSingleDesc, ExtractPluralDesc)

                ' iDocCount is set back to zero before the write menus are built, and the same
                ' variable is then passed on to the Word menus.
                iDocCount = 0
                BuildWriteMenus(ComInfoList, iAddressCount, iDocCount, liAllDocumentsWriteList, liCommonDocumentsWriteList, ExtractSingleDesc, ExtractPluralDesc)

                ' Word menus are offered only when a Word installation is detected.
                If CoreV4.CoreFunctions.GetWordVersion <> CoreEnums.OfficeVersionType.NONE Then
                    'build up full list of word documents, including common documents
                    BuildWordMenus(ComInfoList, iDocCount, liAllDocumentsWordList, liCommonDocumentsWordList, ExtractSingleDesc, ExtractPluralDesc)
                End If


            End If

            ' Email, SMS and phone menus depend only on their permission flags and a non-Nothing
            ' list, not on the address count.
            If isEmailAllowed = True Then
                BuildEmailMenus(ComInfoList)
            End If

            If isSMSAllowed = True Then
                BuildSMSList(ComInfoList)
            End If

            If isPhoncallAllowed = True Then
                BuildPhoneList(ComInfoList)
            End If

        End If

    End Sub


#End Region

End Class
