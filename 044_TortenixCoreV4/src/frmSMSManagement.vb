' Lets a user browse sent SMS history for a date range and buy more SMS credits. The toolbar
' handler switches between the log tab and the purchase tab. Opening the purchase tab loads the
' customer's purchase log and available-message count, then fills the price options. The buy
' button reads the option the user picked and places the order through the SMS proxy. It then
' reloads the same purchase data.
Imports Tortenix.DataObject
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.Connector
Imports Tortenix.Manager.DataObject
Imports Tortenix.Manager.DataProxy
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Public Class frmSMSManagement

    ''' <summary>
    ''' Prices from the last loadPrices call; they are fetched again each time the purchase tab is
    ''' opened.
    ''' </summary>
    Private dtoSMSPrices As Tortenix.Manager.DataObject.dtoSMSPrices

    ''' <summary>
    ''' Each toolbar key first selects its tab, so the grid it changes is the one on screen.
    ''' </summary>
    Private Sub tbManager_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "Quit"
                Me.Close()
            Case "Load"
                Me.tcDisplay.Tabs(0).Selected = True
                LoadSMSLog()
            Case "Group"
                Me.tcDisplay.Tabs(0).Selected = True
                ' Toggles the log grid between group-by and plain vertical layout.
                If Me.dgSMSLog.DisplayLayout.ViewStyleBand = ViewStyleBand.OutlookGroupBy Then
                    Me.dgSMSLog.DisplayLayout.ViewStyleBand = ViewStyleBand.Vertical
                Else
                    Me.dgSMSLog.DisplayLayout.ViewStyleBand = ViewStyleBand.OutlookGroupBy
                End If
            Case "Filter"
                Me.tcDisplay.Tabs(0).Selected = True
                If Me.dgSMSLog.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True Then
                    Me.dgSMSLog.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                Else
                    Me.dgSMSLog.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                End If

            ' Loads the log before the prices, so the message count and grid are filled even if
            ' building the price list comes second.
            Case "Purchase"
                Me.tcDisplay.Tabs(1).Selected = True
                LoadSMSPurchaseLog()
                loadPrices()

                ' Purchase and ViewLog swap visibility, so at any time only one of them is
                ' offered.
                Me.tbManager.Tools("Purchase").SharedProps.Visible = False
                Me.tbManager.Tools("ViewLog").SharedProps.Visible = True

            Case "ViewLog"
                Me.tcDisplay.Tabs(0).Selected = True
                Me.tbManager.Tools("Purchase").SharedProps.Visible = True
                Me.tbManager.Tools("ViewLog").SharedProps.Visible = False

        End Select

    End Sub

    ''' <summary>
    ''' Defaults both pickers to today, so a Load right after opening shows only today's messages.
    ''' </summary>
    Public Sub Display()

        Me.dtpFrom.Value = Now.Date
        Me.dtpTo.Value = Now.Date

        Me.Show()
    End Sub

    ''' <summary>
    ''' Rebuilds the option list from scratch each time, so repeated visits do not add duplicate
    ''' entries. Each item's data value is the message count as text, for example "1000", which
    ''' btnBuyNow_Click turns back into an integer.
    ''' </summary>
    Private Sub loadPrices()
        Using oSMS As New Tortenix.Manager.DataProxy.TortenixSMS
            dtoSMSPrices = oSMS.GetSMSPrices
        End Using

        Me.optMessages.Items.Clear()

        ' The 100 and 500 packs are only offered when the product key is neither of the two listed
        ' keys.
        If Common.Product.Key <> "EnsembleEnterprise" And Common.Product.Key <> "EnsembleLite" Then
            Me.optMessages.Items.Add(New Infragistics.Win.ValueListItem("100", String.Format("{0} Messages @ {1}", 100, Format(dtoSMSPrices.Messages100, "c"))))
        End If
        If Common.Product.Key <> "EnsembleEnterprise" And Common.Product.Key <> "EnsembleLite" Then
            Me.optMessages.Items.Add(New Infragistics.Win.ValueListItem("500", String.Format("{0} Messages @ {1}", 500, Format(dtoSMSPrices.Messages500, "c"))))
        End If

        Me.optMessages.Items.Add(New Infragistics.Win.ValueListItem("1000", String.Format("{0} Messages @ {1}", 1000, Format(dtoSMSPrices.Messages1000, "c"))))
        Me.optMessages.Items.Add(New Infragistics.Win.ValueListItem("2000", String.Format("{0} Messages @ {1}", 2000, Format(dtoSMSPrices.Messages2000, "c"))))
        Me.optMessages.Items.Add(New Infragistics.Win.ValueListItem("5000", String.Format("{0} Messages @ {1}", 5000, Format(dtoSMSPrices.Messages5000, "c"))))
        Me.optMessages.Items.Add(New Infragistics.Win.ValueListItem("10000", String.Format("{0} Messages @ {1}", 10000, Format(dtoSMSPrices.Messages10000, "c"))))

    End Sub

    Private Sub LoadSMSLog()
        Dim oSMS As New SMSLog(Common.ConnectionKey)

        ' Uses .Date on both pickers to drop any time part, so the range runs from midnight to
        ' midnight.
        Me.BSSMSLog.DataSource = oSMS.GetSMSLog(Guid.Empty, Me.dtpFrom.Value.Date, Me.dtpTo.Value.Date)
    End Sub

    Private Sub LoadSMSPurchaseLog()
        Using oSMS As New Tortenix.Manager.DataProxy.TortenixSMS
            Me.lblNoOfMessages.Text = "You currently have " & oSMS.GetNoOfAvalableMessages(ConnectorSharedData.curConnection.TortenixCustomerNo) & " text messages available"
            Me.btnBuyNow.Enabled = True
            Me.optMessages.Visible = True
            Me.dgPurchaseLog.Visible = True
            ' The button, options and grid are enabled before the fetch, which may undo a disable
            ' made in the constructor.
            Dim pc = oSMS.GetPurchaseLog(ConnectorSharedData.curConnection.TortenixCustomerNo)
            Me.dgPurchaseLog.DataSource = pc
        End Using

        ' Columns are styled by position, so this relies on the order of fields in the purchase
        ' log returned by the proxy. It must run after the DataSource is set, because the band's
        ' columns only exist once the grid is bound.
        Me.dgPurchaseLog.DisplayLayout.Bands(0).Columns(0).Header.Caption = "Purchase Date and Time"
        Me.dgPurchaseLog.DisplayLayout.Bands(0).Columns(0).Format = "dd-MMM-yy hh:mm tt"

        Me.dgPurchaseLog.DisplayLayout.Bands(0).Columns(1).Header.Caption = "No of Messages"

        Me.dgPurchaseLog.DisplayLayout.Bands(0).Columns(2).Header.Caption = "Purchase Order"
        Me.dgPurchaseLog.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Purchase Ref"
        Me.dgPurchaseLog.DisplayLayout.Bands(0).Columns(4).Hidden = True
        Me.dgPurchaseLog.DisplayLayout.Bands(0).Columns(5).Hidden = True
        Me.dgPurchaseLog.DisplayLayout.Bands(0).Columns(6).Hidden = True

        ' Row-select clicks and the disabled first column make the grid read-only in use.
        Me.dgPurchaseLog.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        Me.dgPurchaseLog.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgPurchaseLog.DisplayLayout.Bands(0).Columns(0).CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgPurchaseLog.DisplayLayout.Bands(0).Columns(0).CellActivation = Activation.Disabled
    End Sub

    Private Sub btnBuyNow_Click(sender As Object, e As EventArgs) Handles btnBuyNow.Click
        'Purchase more messages
        If Me.txtPurchaseOrder.Text = "" Then
            CoreFunctions.ShowMessage("Please enter a Purchase Order number.", "Purchase SMS Messages")
            Exit Sub
        End If

        ' Any exception in this block ends in the same "server not available" message. That
        ' includes the option lookup and the purchase call.
        Try

            Dim sMsg = optMessages.Items.Item(optMessages.CheckedIndex).DisplayText

            If CoreFunctions.Question("You have requested to purchase " & sMsg & " - Please confirm", "Purchase SMS") = True Then

                Using oSMS As New Tortenix.Manager.DataProxy.TortenixSMS
                    ' The chosen item's DataValue, for example "5000", becomes the quantity 5000.
                    ' The final argument is passed as an empty string.
                    oSMS.PurchaseSMS(ConnectorSharedData.curConnection.TortenixCustomerNo, CInt(Me.optMessages.CheckedItem.DataValue), Me.txtPurchaseOrder.Text, "")
                    CoreFunctions.ShowMessage("Thank You for you SMS order, your SMS credits have been updated and an invoice will be sent to you shortly.  If you pay your account by Direct Debit the amount shown on the invoice we be taken with the next monthly payment.", "Purchase SMS Messages")

                    'Refresh Purchase Log
                    Me.dgPurchaseLog.DataSource = oSMS.GetPurchaseLog(ConnectorSharedData.curConnection.TortenixCustomerNo)
                    Me.lblNoOfMessages.Text = "You currently have " & oSMS.GetNoOfAvalableMessages(ConnectorSharedData.curConnection.TortenixCustomerNo) & " text messages available"
                End Using

            End If

        Catch ex As Exception
            CoreFunctions.ShowMessage("The SMS server is not currently available", "Purchase SMS Messages")
        End Try
    End Sub

    Protected Friend Overrides Sub SetFunctionKey()
        m_FunctionKey = "SMSManagement"
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32
        Me.Icon = StyleManager.Icon

        'Check Security

        Dim iAllowed As Integer = 7

        ' Bit 0 gates the Purchase tool and bit 1 gates the purchase tab's controls. With 7
        ' (binary 111), both bits are set, so neither branch runs.
        If (iAllowed And (1 << 0)) = 0 Then
            Me.tbManager.Tools("Purchase").SharedProps.Enabled = False
        ElseIf (iAllowed And (1 << 1)) = 0 Then
            'Disable section 
            For Each c As Object In Me.tabSMSPurchase.Controls
                ' Controls are typed as Object, so this property set is late bound.
                c.enabled = False
            Next
        End If

    End Sub

    ''' <summary>
    ''' Handles both the OK and Cancel buttons. Either one returns to a freshly loaded purchase tab
    ''' and restores the toolbar state used after Purchase.
    ''' </summary>
    Private Sub btnPaypalCancel_Click(sender As Object, e As EventArgs) Handles btnPaypalOk.Click, btnPaypalCancel.Click
        Me.tcDisplay.Tabs(1).Selected = True
        LoadSMSPurchaseLog()
        Me.tbManager.Tools("Purchase").SharedProps.Visible = False
        Me.tbManager.Tools("ViewLog").SharedProps.Visible = True
        Me.browserPaypal.Navigate("")
    End Sub
End Class
