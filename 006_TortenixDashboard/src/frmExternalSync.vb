' Shows external sync batches in a grid and lets the user build, confirm and export them from
' ribbon tools and a grid context menu. On load the form merges its ribbon into the File tab,
' hides every batch-building tool, then shows again the subset picked by the connection's customer
' number. Each build tool asks an ExternalSync object to generate a batch for a type number,
' reporting through the form's status and progress delegates, then FillView reloads the list.
' Confirm and export act on the grid's active row: they load the batch's items when none are
' present, set the batch and item status numbers and save them with UpdateSyncBatch. The
' m_Exporting flag, shared by ExportBatch and FormClosing, keeps the form open while an export
' runs.
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports Tortenix.DataObject
Imports System.IO
Imports System.Text

Public Class frmExternalSync

    Inherits frmReadOnlyBase

    ''' <summary>
    ''' Context menu whose two items are wired in the constructor to confirm or re-export the active
    ''' batch.
    ''' </summary>
    Private WithEvents cMenu As Infragistics.Win.IGControls.IGContextMenu

    ''' <summary>
    ''' Holds the batches last loaded by FillView; the binding source BSExternalSync shows this
    ''' list, so replacing it means rebinding.
    ''' </summary>
    Private tblExternalSyncBatches As New List(Of tblExternalSyncBatch)
    ''' <summary>
    ''' Starts False, so confirmed batches are left out of the list until the Include Confirmed tool
    ''' is toggled.
    ''' </summary>
    Private m_IncludeConfirmed As Boolean

    ''' <summary>
    ''' Toolbars manager of the ribbon that owns the File tab, captured on load and used to attach
    ''' the grid's popup menu.
    ''' </summary>
    Private ContainerToolbarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cMenu = New Infragistics.Win.IGControls.IGContextMenu(New Infragistics.Win.IGControls.IGMenuItem() _
            {New Infragistics.Win.IGControls.IGMenuItem("Batch Confirmed", New System.EventHandler(AddressOf cMenu_BatchConfirmed)),
             New Infragistics.Win.IGControls.IGMenuItem("Re-Submit Batch", New System.EventHandler(AddressOf cMenu_ReSubmitBatch))})

        ' UpdateContext takes the current user's ID and whatever m_FunctionKey holds here;
        ' SetFunctionKey sets that key to "ExternalSync", and both ConfirmBatch and ExportBatch
        ' pass this context when they save.
        Me.UpdateContext = New DataObject.UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)

    End Sub

    ''' <summary>
    ''' Supplies the function key that identifies this form in its UpdateContext.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()

        m_FunctionKey = "ExternalSync"

    End Sub

    ''' <summary>
    ''' True only while ExportBatch runs; FormClosing reads it to refuse closing, and the Finally
    ''' block in ExportBatch clears it even when the write throws.
    ''' </summary>
    Private m_Exporting As Boolean = False

    ''' <summary>
    ''' Cancelling the close event while m_Exporting is set stops the form from being torn down
    ''' while the export still writes the batch.
    ''' </summary>
    Private Sub frmExternalSync_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If m_Exporting Then

            CoreFunctions.ShowMessage("A batch is currently being exported so this form will not close. Please wait for the export to be completed", "External Sync")
            e.Cancel = True

        End If

    End Sub

    Private Sub frmSync_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Skips ribbon and data setup in the designer, where no connection or ribbon exists.
        If DesignMode Then Exit Sub

        InitialiseFunction()

        ' The form's tools live on the host ribbon, so its toolbars manager is taken from the File
        ' tab rather than from the form itself.
        ContainerToolbarManager = getRibbonTab("File").Ribbon.ToolbarsManager

        ' Merges the form's own ribbon tbExternalSync into the File tab; the "ExternalSync_"
        ' prefix matches the tool keys used below and in ToolBarClick.
        CoreFunctions.MergeRibbon("ExternalSync_", getRibbonTab("File"), tbExternalSync, 0)

        ' The selected-batch group stays hidden until a grid row is activated;
        ' dgExternalSync_AfterRowActivate shows it again.
        SetRibbonGroupVisibility("File", "ExternalSync_SelectedBatch", False)

        ' Right-clicking the grid shows the ribbon popup "ExternalSync_SelectedBatchPopup";
        ' dgExternalSync_MouseClick activates the row under the pointer first so the popup's tools
        ' act on it.
        ContainerToolbarManager.SetContextMenuUltra(dgExternalSync, "ExternalSync_SelectedBatchPopup")

        ' Loads the batch list before the customer-specific tools are set up.
        FillView()

        Application.DoEvents()

        ' Hides all six build tools first so each customer case below only has to turn on the ones
        ' it needs; a customer number with no case keeps them all hidden.
        SetToolVisibility("ExternalSync_BuildRecordCardBatch", False)
        SetToolVisibility("ExternalSync_BuildUninvoicedParentalIncomeBatch", False)
        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", False)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", False)
        SetToolVisibility("ExternalSync_BuildParentalCreditBatch", False)
        SetToolVisibility("ExternalSync_BuildSchoolCreditBatch", False)

        ' Chooses the visible build tools by customer number. For example, 1410 runs
        ' AddMenusCustomer1410, which shows the record card, uninvoiced parental income, parental
        ' invoice and parental credit tools, while the school invoice and school credit tools stay
        ' hidden.
        Select Case Connector.ConnectorSharedData.curConnection.TortenixCustomerNo

            Case 1410

                AddMenusCustomer1410()

            Case 3

                AddMenusCustomer3()

            Case 17

                AddMenusCustomer17()

            Case 10
                AddMenusCustomer10()

            Case 27
                AddmenusCustomer27()

            Case 31
                AddMenusCustomer31()

            Case 51
                AddMenusCustomer51()

            Case 52
                AddMenusCustomer52()

            Case 1747
                AddMenusCustomer1747()

            Case 1479, 1480
                AddMenusCustomer1479()

            Case 1794
                AddMenusCustomer1794()

            Case 1798
                AddMenusCustomer1798()

            Case 1802, 1803
                AddMenusCustomer1802()

            Case 1805
                AddMenusCustomer1805()

            Case 1827, 1863
                AddMenusCustomer1827()

            Case 2015
                AddMenusCustomer2015()
            Case 1659
                AddmenusCustomer1659()
            Case 2004
                AddMenusCustomer2004()

            Case 2016, 2040
                AddMenusCustomer2016()
            Case 2012, 2049
                AddMenusCustomer2012()

            Case 2013
                AddMenusCustomer2013()

            Case 2022
                AddMenusCustomer2022()

            Case 1258
                AddMenusCustomer1258()

            Case 2065
                AddMenusCustomer2065()
            Case 2064
                AddMenusCustomer2064()
            ' Customer numbers 1, 2067 and 2068 share one menu set, as do the other multi-value
            ' cases further down.
            Case 1, 2067, 2068
                AddMenusCustomer2067()
            Case 54
                AddMenusCustomer54()

            Case 2084
                AddMenusCustomer2084()
            Case 2087, 2088
                AddMenusCustomer2087()
            Case 1749
                AddMenusCustomer1749()
            ' These cases set the tools inline instead of calling an AddMenusCustomer method.
            Case 2014, 2307
                SetToolVisibility("ExternalSync_BuildRecordCardBatch", True)

                SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
                SetToolVisibility("ExternalSync_BuildParentalCreditBatch", True)
            Case 2304, 2310
                SetToolVisibility("ExternalSync_BuildRecordCardBatch", True)

                SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)

            Case 2094, 2101

                AddMenusCustomer2101()

            Case 1412
                SetToolVisibility("ExternalSync_BuildRecordCardBatch", True)
                SetToolVisibility("ExternalSync_BuildUninvoicedParentalIncomeBatch", True)
                SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
                SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)
                SetToolVisibility("ExternalSync_BuildParentalCreditBatch", True)

        End Select

    End Sub

    ''' <summary>
    ''' Reloads the grid: it asks ExternalSync for batches, passing Guid.Empty and the
    ''' include-confirmed flag, then binds the result; the wait cursor covers the query.
    ''' </summary>
    Private Sub FillView()

        Cursor.Current = Cursors.WaitCursor

        Using eq As New Tortenix.Dashboard.ExternalSync(CoreV4.Common.ConnectionKey)
            tblExternalSyncBatches = eq.GetSyncBatch(Guid.Empty, m_IncludeConfirmed)

        End Using

        ' Rebinding is required because the line above puts a new list object in the field rather
        ' than filling the old one.
        BSExternalSync.DataSource = tblExternalSyncBatches

        Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Refresh requests from the base form simply reload the batch list.
    ''' </summary>
    Protected Overrides Sub RefreshData()
        FillView()

    End Sub
    ''' <summary>
    ''' Handles ribbon tool clicks; it returns True when this form handled the key and passes any
    ''' other key to the base form. The customer number is read once and decides the batch type
    ''' number for some tools.
    ''' </summary>
    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Dim tCustomer As Integer = Connector.ConnectorSharedData.curConnection.TortenixCustomerNo

        Select Case CType(e, Infragistics.Win.UltraWinToolbars.ToolEventArgs).Tool.Key
            ' Toggles the flag and sets the caption to the action the next click would take. For
            ' example, from the default False a click sets True, shows "Exclude Confirmed" and
            ' reloads with confirmed batches included.
            Case "ExternalSync_IncludeConfirmed"
                m_IncludeConfirmed = Not (m_IncludeConfirmed)
                If m_IncludeConfirmed Then
                    SetToolCaption("ExternalSync_IncludeConfirmed", "Exclude Confirmed")
                Else
                    SetToolCaption("ExternalSync_IncludeConfirmed", "Include Confirmed")
                End If
                FillView()
                Return True

            ' Reported as handled without doing anything else.
            Case "ExternalSync_SynchronisationReport"
                Return True

            ' Each build tool below follows one pattern: ask for an export location, generate a
            ' batch of a fixed type number for today's date with status and progress callbacks,
            ' dispose the ExternalSync object, then call FillView so the new batch shows.
            Case "ExternalSync_BuildRecordCardBatch"


                ' Customers 1410 and 1412 build with type 1; every other customer builds with type
                ' 2.
                Select Case tCustomer
                    Case 1410, 1412

                        Using ez As New Tortenix.Dashboard.ExternalSync(Common.ConnectionKey)
                            ' GetExportFileLocation is called on every build, so where it shows a
                            ' folder dialog the user is asked for a folder each time.
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 1, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))
                        End Using

                    Case Else

                        Using ez As New Tortenix.Dashboard.ExternalSync(Common.ConnectionKey)
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 2, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))
                        End Using

                End Select

                FillView()

                Return True
            ' Builds with type 5 for any customer.
            Case "ExternalSync_BuildUninvoicedParentalIncomeBatch"

                Using ez As New Tortenix.Dashboard.ExternalSync(Common.ConnectionKey)
                    ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 5, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))
                End Using

                FillView()

                Return True

            ' Builds with type 3; every branch of the inner Select makes the same call, so the
            ' customer number does not change the result.
            Case "ExternalSync_BuildParentalInvoiceBatches"

                Using ez As New Tortenix.Dashboard.ExternalSync(Common.ConnectionKey)


                    Select Case tCustomer

                        Case 1410, 1412

                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 3, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))

                        Case 3, 93
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 3, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))

                        Case 10
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 3, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))

                        Case 31
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 3, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))
                        Case 1827, 1836
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 3, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))
                        Case 1805
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 3, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))
                        Case Else
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 3, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))

                    End Select

                End Using

                FillView()

                Return True


            ' Builds with type 6; as above, every customer branch makes the same call.
            Case "ExternalSync_BuildSchoolInvoiceBatches"

                Using ez As New Tortenix.Dashboard.ExternalSync(Common.ConnectionKey)

                    Select Case tCustomer

                        Case 3, 93
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 6, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))

                        Case 10
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 6, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))

                        Case 1827, 1836
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 6, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))

                        Case Else
                            ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 6, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))

                    End Select

                End Using

                FillView()

                Return True

            ' Builds with type 4 for any customer.
            Case "ExternalSync_BuildParentalCreditBatch"

                Using ez As New Tortenix.Dashboard.ExternalSync(Common.ConnectionKey)
                    ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 4, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))

                End Using

                FillView()

                Return True

            ' Builds with type 12 for any customer.
            Case "ExternalSync_BuildSchoolCreditBatch"

                Using ez As New Tortenix.Dashboard.ExternalSync(Common.ConnectionKey)
                    ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 12, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))

                End Using

                FillView()

                Return True

            ' Builds with type 10, the same number the teacher modification tool passes; the
            ' settings loaded here are not passed to the build call.
            Case "ExternalSync_ProcessBatches"

                Dim settingsManager As New ExternalSyncSettingsManager()
                Dim settings As ExternalSyncSettings = settingsManager.GetSettings()

                Using ez As New Tortenix.Dashboard.ExternalSync(Common.ConnectionKey)
                    ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 10, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))
                End Using

                FillView()


                Return True


            Case "ExternalSync_BuildTeacherModificationBatches"

                Using ez As New Tortenix.Dashboard.ExternalSync(Common.ConnectionKey)
                    ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 10, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))
                End Using

                FillView()

                Return True

            ' Builds with type 11 for any customer.
            Case "ExternalSync_BuildTeacherAbsenceBatches"

                Using ez As New Tortenix.Dashboard.ExternalSync(Common.ConnectionKey)
                    ez.GetSyncBatchText(Me.UpdateContext, tCustomer, Me.GetExportFileLocation, Now.Date, 11, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))
                End Using

                FillView()

                Return True

            ' Confirm and export both act on the grid's active row and do nothing when no row is
            ' active.
            Case "ExternalSync_ConfirmBatch"

                ConfirmBatch()

                Return True

            Case "ExternalSync_ExportBatch"

                ' Export asks for the location first, so the folder choice happens before any
                ' batch state changes.
                ExportBatch(Me.GetExportFileLocation)


                Return True

            Case Else

                ' Keys not handled here go to the base form, whose return value is passed back.
                Return MyBase.ToolBarClick(e)

        End Select

    End Function

#Region "Menu by customer"

    ''' <summary>
    ''' Each AddMenusCustomer method only turns tools on; the load handler has already hidden all
    ''' six build tools, so any tool not named here stays hidden.
    ''' </summary>
    Sub AddmenusCustomer1659()

        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)

    End Sub

    Sub AddmenusCustomer27()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer1410()

        SetToolVisibility("ExternalSync_BuildRecordCardBatch", True)
        SetToolVisibility("ExternalSync_BuildUninvoicedParentalIncomeBatch", True)
        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildParentalCreditBatch", True)

    End Sub

    Sub AddMenusCustomer3()

        SetToolVisibility("ExternalSync_BuildRecordCardBatch", True)
        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer10()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub

    ''' <summary>
    ''' Customer 17 gets no build tools; the method is intentionally empty.
    ''' </summary>
    Sub AddMenusCustomer17()

    End Sub

    Sub AddMenusCustomer31()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer51()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub
    Sub AddMenusCustomer2065()

        SetToolVisibility("ExternalSync_BuildRecordCardBatch", True)
        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer54()

        SetToolVisibility("ExternalSync_BuildRecordCardBatch", True)
        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)

    End Sub


    Sub AddMenusCustomer2064()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer2067()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer52()

        SetToolVisibility("ExternalSync_BuildUninvoicedParentalIncomeBatch", True)

    End Sub
    Sub AddMenusCustomer1794()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer1258()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer1827()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildParentalCreditBatch", True)

    End Sub

    Sub AddMenusCustomer1805()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)

    End Sub

    Private Sub AddMenusCustomer1479()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)

    End Sub

    Private Sub AddMenusCustomer1798()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub

    Private Sub AddMenusCustomer1802()

        SetToolVisibility("ExternalSync_BuildRecordCardBatch", True)

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildParentalCreditBatch", True)

    End Sub

    Sub AddMenusCustomer1747()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer2004()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer2012()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
    End Sub

    Sub AddMenusCustomer2013()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer2015()
        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildParentalCreditBatch", True)

    End Sub

    Sub AddMenusCustomer2016()

        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer2022()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer2084()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer2087()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub

    Sub AddMenusCustomer1749()

        SetToolVisibility("ExternalSync_BuildRecordCardBatch", True)
        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildParentalCreditBatch", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolCreditBatch", True)

    End Sub

    Sub AddMenusCustomer2101()

        SetToolVisibility("ExternalSync_BuildParentalInvoiceBatches", True)
        SetToolVisibility("ExternalSync_BuildSchoolInvoiceBatches", True)

    End Sub



#End Region

    ''' <summary>
    ''' Context menu item handler; same effect as the Confirm Batch ribbon tool.
    ''' </summary>
    Private Sub cMenu_BatchConfirmed(ByVal sender As Object, ByVal e As System.EventArgs)

        ConfirmBatch()

    End Sub

    ''' <summary>
    ''' Marks the active batch and all its items confirmed and saves them; it does nothing when no
    ''' row is active.
    ''' </summary>
    Private Sub ConfirmBatch()

        Dim eSyncBatch As tblExternalSyncBatch

        If dgExternalSync.ActiveRow IsNot Nothing Then

            eSyncBatch = dgExternalSync.ActiveRow.ListObject

            Using eq As New ExternalSync(Common.ConnectionKey)

                eSyncBatch.BatchStatus = 1 ' confirming
                ' Lets pending window messages, such as repaints, run before the item load below.
                Application.DoEvents()

                ' Items load lazily: only a batch with an empty item list is fetched, so an
                ' already loaded batch keeps its in-memory items.
                If eSyncBatch.tblExternalSyncBatchItems.Count = 0 Then eq.GetSyncBatchItems(eSyncBatch)

                eSyncBatch.BatchStatus = 3 ' confirmed

                ' Layout is suspended while every item's status is changed, then resumed once.
                dgExternalSync.SuspendLayout()

                For Each itm In eSyncBatch.tblExternalSyncBatchItems

                    ' Items get status 3, the same number the batch uses for confirmed.
                    itm.ItemStatus = 3

                Next
                dgExternalSync.ResumeLayout()


                ' Saves the batch with its items; if this throws, the in-memory statuses have
                ' already changed but nothing is stored.
                eq.UpdateSyncBatch(UpdateContext, eSyncBatch)


            End Using


        End If


    End Sub


    ''' <summary>
    ''' Re-submit runs the same export path as the Export Batch tool, so the batch is written and
    ''' marked exported again.
    ''' </summary>
    Private Sub cMenu_ReSubmitBatch(ByVal sender As Object, ByVal e As System.EventArgs)

        ExportBatch(Me.GetExportFileLocation)

    End Sub


    ''' <summary>
    ''' Remembers the last folder the user picked so the next dialog opens there.
    ''' </summary>
    Private mFileLocation As String

    ''' <summary>
    ''' Returns the folder batches are written to. When IsRunningOnTortenixMachine is true the user
    ''' must pick a folder; the dialog opens on the last choice, or on My Computer the first time.
    ''' </summary>
    Private Function GetExportFileLocation() As String


        ' Away from a Tortenix machine, the path is always the shared location's "Export" folder
        ' and no prompt is shown.
        If Not CoreFunctions.IsRunningOnTortenixMachine Then

            mFileLocation = IO.Path.Combine(CoreV4.Common.curConfiguration.SharedLocation, "Export")


        Else

            Dim folderDialog As New FolderBrowserDialog


            With folderDialog

                ' Empty or unset mFileLocation falls back to the My Computer special folder as the
                ' start point.
                .SelectedPath = If(String.IsNullOrEmpty(mFileLocation), Environment.GetFolderPath(Environment.SpecialFolder.MyComputer), mFileLocation)

                .Description = "Running on Tortenix Machine - Select location to save file"
                .ShowNewFolderButton = True

            End With

            ' Cancelling reopens the dialog after a message, so the method returns only once OK is
            ' chosen.
            While folderDialog.ShowDialog() <> DialogResult.OK

                MessageBox.Show("Must select a path, cannot cancel extract process")

            End While

            mFileLocation = folderDialog.SelectedPath

        End If

        Return mFileLocation

    End Function


    ''' <summary>
    ''' Writes the active row's batch to fileLocation, marks the batch and its items exported with
    ''' the submit time, saves them, then shows collected errors for one customer.
    ''' </summary>
    Private Sub ExportBatch(ByVal fileLocation As String)

        Dim eSyncBatch As tblExternalSyncBatch

        If dgExternalSync.ActiveRow IsNot Nothing Then

            ' Set before Try so FormClosing refuses to close for the whole export; Finally always
            ' clears it.
            m_Exporting = True

            Try

            Me.Cursor = Cursors.WaitCursor

            setStatusText("Exporting Items - Please Wait")

            ' ListObject is the batch object bound to the active row, so the changes below apply
            ' to the same object the grid shows.
            eSyncBatch = dgExternalSync.ActiveRow.ListObject

            Dim errorList As New List(Of String)

            Using eq As New ExternalSync(Common.ConnectionKey)

                ' As in ConfirmBatch, items are fetched only when the batch has none loaded.
                If eSyncBatch.tblExternalSyncBatchItems.Count = 0 Then eq.GetSyncBatchItems(eSyncBatch)
                eSyncBatch.BatchStatus = 0 ' Exporting
                ' This customer number comes from CoreV4.Common.CurrentCustomer. The ribbon and
                ' error handling use curConnection.TortenixCustomerNo instead, so the two sources
                ' must agree for one customer to get matching tools and output.
                Dim eCustomer As Integer = CoreV4.Common.CurrentCustomer.CustomerNo

                ' WriteBatch fills errorList with messages while it writes. If it throws, the
                ' batch is not saved, its in-memory status stays 0, and Finally still resets the
                ' cursor and the flag.
                eq.WriteBatch(eCustomer, fileLocation, eSyncBatch, False, "", "", "", "", Nothing, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum), errorList)

                ' Status 2 and the submit time are set only after WriteBatch returns, so they mark
                ' a write that finished.
                eSyncBatch.BatchStatus = 2 ' Exported
                eSyncBatch.BatchSubmitDate = Now

                For Each itm In eSyncBatch.tblExternalSyncBatchItems

                    ' Items get status 2 to match the batch.
                    itm.ItemStatus = 2

                Next

                ' Saves the exported state with the same UpdateContext used when confirming.
                eq.UpdateSyncBatch(UpdateContext, eSyncBatch)

            End Using

            ' Errors are shown only when the connection's customer number is 51; for any other
            ' number the collected errors are not displayed.
            If errorList.Count > 0 Then

                Select Case Connector.ConnectorSharedData.curConnection.TortenixCustomerNo

                    Case 51

                        Dim sb As New StringBuilder

                        sb.AppendLine("Invoices with value less than zero")
                        sb.AppendLine("")


                        For Each itm In errorList

                            sb.AppendLine(itm)

                        Next

                        CoreFunctions.ShowErrorMessage(sb.ToString, "External Sync")

                End Select

            End If

            Finally

            ' Runs whether or not the export threw, so the form can always close afterwards.
            Me.Cursor = Cursors.Default

            m_Exporting = False

            End Try


        End If

    End Sub

    ''' <summary>
    ''' Shows the selected-batch tools when a row becomes active and hides them when none is;
    ''' Confirm Batch is hidden for a batch whose status is already 3.
    ''' </summary>
    Private Sub dgExternalSync_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles dgExternalSync.AfterRowActivate

        If dgExternalSync.ActiveRow IsNot Nothing Then

            SetRibbonGroupVisibility("File", "ExternalSync_SelectedBatch", True)

            Dim eSyncBatch As tblExternalSyncBatch = dgExternalSync.ActiveRow.ListObject
            ' Example: a batch with status 2 keeps Confirm Batch visible; after ConfirmBatch sets
            ' 3, the tool is hidden the next time the row is activated.
            If eSyncBatch.BatchStatus = 3 Then
                SetToolVisibility("ExternalSync_ConfirmBatch", False)
            Else
                SetToolVisibility("ExternalSync_ConfirmBatch", True)
            End If

        Else

            SetRibbonGroupVisibility("File", "ExternalSync_SelectedBatch", False)

        End If

    End Sub

    ''' <summary>
    ''' A right click does not activate a grid row on its own, so this finds the row under the
    ''' pointer and activates it; the popup tools and AfterRowActivate then act on that row.
    ''' </summary>
    Private Sub dgExternalSync_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgExternalSync.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' Hit-tests the grid's layout at the click point; clicks on headers or empty space
            ' give no row and change nothing.
            Dim el As Infragistics.Win.UIElement = dgExternalSync.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))

            If el IsNot Nothing Then

                Dim uR As Infragistics.Win.UltraWinGrid.UltraGridRow = el.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow))

                If uR IsNot Nothing Then

                    uR.Activate()

                End If

            End If

        End If

    End Sub


    ''' <summary>
    ''' Writes each string as one line of an ASCII file, flushing after each write.
    ''' </summary>
    Private Sub WriteTextToFile(ByVal text As List(Of String), ByVal FileName As String)

        ' An existing file is left untouched and nothing is written.
        If File.Exists(FileName) Then

        Else
            Using outfile As New StreamWriter(FileName, False, System.Text.Encoding.ASCII)

                outfile.AutoFlush = True

                For Each t As String In text

                    outfile.WriteLine(t)

                Next

                outfile.Close()

            End Using
        End If

    End Sub


    ''' <summary>
    ''' Menu items run their own handlers set in the constructor, so the popup event itself performs
    ''' no action.
    ''' </summary>
    Private Sub cMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cMenu.Popup


    End Sub

End Class
