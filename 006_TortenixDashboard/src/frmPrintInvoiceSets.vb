' Lets the user move invoice sets from an available list into a selected list, then builds one
' stored-procedure report over the chosen sets. The constructor fills the available list, and the
' four buttons move items between the two lists. DefineReports, which overrides frmPrintBase,
' reads the selected list's item keys. Each item keeps its set ID as text in the key and the
' description as its visible text, so the key is what reaches the report parameter.
Imports System.Reflection
Imports System.Text
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class frmPrintInvoiceSets
    Inherits frmPrintBase


    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintInvoiceSets"
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Dim dataInvoiceSets As List(Of dtoInvoiceSetLookup)
        ' The Using block disposes the InvoiceSet as soon as the lookup list has been fetched.
        Using curInvoiceSet As New InvoiceSet(Common.ConnectionKey)

            dataInvoiceSets = curInvoiceSet.InvoiceSetLookup(False)
        End Using


        For Each drInvoiceSet In dataInvoiceSets
            ' The item key holds the ID as a string, and DefineReports later joins these keys into
            ' the report parameter.
            Dim tmpNode = lvAvailableInvoiceSets.Items.Add(drInvoiceSet.ID.ToString, drInvoiceSet.RecordDsc)
        Next


    End Sub

    Protected Overrides Sub DefineReports()

        Reports.Clear()
        Dim tmpReport As Report = Nothing

        tmpReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "InvoiceSets")

        ' Each key is followed by a comma, so IDs 3 and 7 give "3,7,". If nothing is selected, an
        ' empty string is passed.
        Dim currentInvoiceSetIdList As New StringBuilder

        For Each item As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSelectedInvoiceSets.Items
            currentInvoiceSetIdList.Append(item.Key + ",")
        Next

        tmpReport.ReportSQLCommand.Parameters.AddWithValue("@InvoiceSetIdList", currentInvoiceSetIdList.ToString)


        ' The run-time local fields supply the report's header title and business details from the
        ' current configuration.
        tmpReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Invoice Sets"))
        tmpReport.ReportSQLCommand.CommandText = "rptx_InvoiceSets"
        tmpReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure


        tmpReport.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        tmpReport.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
        tmpReport.RunTimeLocalFields.Add("__ReportTelNo", Common.curConfiguration.TelNo)
        tmpReport.RunTimeLocalFields.Add("__ReportBusinessEmail", Common.curConfiguration.EmailAddress)

        Reports.Add(tmpReport)

    End Sub

    Private Sub frmPrintReceiptSummary_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()

    End Sub

    Private Sub btnInvoiceSetsAdd_Click(sender As Object, e As EventArgs) Handles btnInvoiceSetsAdd.Click
        'select the items in screen
        If lvAvailableInvoiceSets.SelectedItems IsNot Nothing AndAlso lvAvailableInvoiceSets.SelectedItems.Count > 0 Then
            ' Only the first selected item is moved, even when several are selected.
            Dim selectedItem As Infragistics.Win.UltraWinListView.UltraListViewItem = lvAvailableInvoiceSets.SelectedItems(0)

            lvAvailableInvoiceSets.Items.Remove(selectedItem)
            lvSelectedInvoiceSets.Items.Add(selectedItem)

        End If
    End Sub

    Private Sub btnInvoiceSetsAddAll_Click(sender As Object, e As EventArgs) Handles btnInvoiceSetsAddAll.Click
        ' The items are copied into a separate list first, so the source collection is not changed
        ' while it is being enumerated. After that it can be cleared in one step.
        Dim allItemsList As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)

        For Each itemtomove As Infragistics.Win.UltraWinListView.UltraListViewItem In lvAvailableInvoiceSets.Items
            allItemsList.Add(itemtomove)
        Next

        lvAvailableInvoiceSets.Items.Clear()
        For Each itemtomove As Infragistics.Win.UltraWinListView.UltraListViewItem In allItemsList
            lvSelectedInvoiceSets.Items.Add(itemtomove)
        Next

    End Sub

    Private Sub btnInvoiceSetsRemove_Click(sender As Object, e As EventArgs) Handles btnInvoiceSetsRemove.Click

        'select the items in screen
        If lvSelectedInvoiceSets.SelectedItems IsNot Nothing AndAlso lvSelectedInvoiceSets.SelectedItems.Count > 0 Then
            ' Only the first selected item goes back to the available list.
            Dim selectedItem As Infragistics.Win.UltraWinListView.UltraListViewItem = lvSelectedInvoiceSets.SelectedItems(0)

            lvSelectedInvoiceSets.Items.Remove(selectedItem)
            lvAvailableInvoiceSets.Items.Add(selectedItem)

        End If
    End Sub

    Private Sub btnInvoiceSetsRemoveAll_Click(sender As Object, e As EventArgs) Handles btnInvoiceSetsRemoveAll.Click
        ' This mirrors Add All in the other direction, copying before the clear for the same
        ' reason.
        Dim allItemsList As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)

        For Each itemtomove As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSelectedInvoiceSets.Items
            allItemsList.Add(itemtomove)
        Next

        lvSelectedInvoiceSets.Items.Clear()
        For Each itemtomove As Infragistics.Win.UltraWinListView.UltraListViewItem In allItemsList
            lvAvailableInvoiceSets.Items.Add(itemtomove)
        Next
    End Sub
End Class
