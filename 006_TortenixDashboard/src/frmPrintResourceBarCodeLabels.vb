' Builds a one-column dataset of barcode numbers from the form's input and passes it to a
' "ResourceBarCodeLabels" report for printing. The constructor creates the single "BarCode" table
' once. DefineReports clears and refills that table on each call, either from a start number and a
' count or from a typed list of numbers and dash ranges. A checkbox switches which inputs are
' enabled and shown. On any format error a message is shown and the reports collection stays
' empty.
Option Explicit On

Imports Tortenix.Core
Imports System.Text.RegularExpressions

Public Class frmPrintResourceBarCodeLabels

#Region "Class Variables"
    Private ds As System.Data.DataSet = New DataSet
    ''' <summary>
    ''' Allows only digits, commas and dashes. Because of "*", an empty string also matches, which
    ''' yields a report with no rows.
    ''' </summary>
    Dim regexBarcodes As String = "^[0-9,-]*$"

#End Region

#Region "Printing Functionality"
    ''' <summary>
    ''' Sets variables required for printing (Report type, Destination file for keeping).
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "ResourceBarCodeLabels"
    End Sub

    Public Sub New()
        'call the base constructor
        MyBase.New()

        'init components
        Me.InitializeComponent()

        Dim BarCodeTable As DataTable = New DataTable()
        BarCodeTable.Columns.Add(New DataColumn("BarCode"))

        ds.Tables.Add(BarCodeTable)
    End Sub

    Protected Overrides Sub DefineReports()
        'Get data for report
        'clear existing reports collection
        Me.Reports.Clear()
        ds.Tables(0).Rows.Clear()
        Dim report As Report

        ' add a row for each barcode
        If chkPrintSpecific.Checked = False Then
            Dim first As Double = CDbl(txtFirstBarCode.Value)
            ' Example: a first barcode of 100 and 5 labels gives 100 through 104. A count of 0
            ' puts last below first, so no rows are added.
            Dim last As Double = CDbl(txtFirstBarCode.Value + txtNoOfLabels.Value - 1)

            For i As Double = first To last
                ds.Tables(0).Rows.Add(i.ToString())
            Next
        Else
            Dim words As String = CStr(txtSpecificLabels.Value)
            ' Spaces are removed before the pattern check, so "1, 2" is accepted.
            words = words.Replace(" ", "")

            If Regex.IsMatch(words, regexBarcodes) Then
                Dim singlebarcodes As Array = words.Split(","c)

                For Each barcode As String In singlebarcodes
                    ' Empty pieces from doubled or trailing commas, as in "5,,6", are skipped.
                    If barcode <> "" Then
                        ' Rejects a piece that starts or ends with a dash, such as "-4" or "4-".
                        If barcode(0) <> "-" And barcode(barcode.Length - 1) <> "-" Then
                            If barcode.Contains("-") Then
                                Dim dashbarcodes As Array = barcode.Split("-"c)
                                Dim first As Integer
                                Dim last As Integer
                                ' Only the first and last parts are used, so "3-5-9" adds 3
                                ' through 9. A reversed range like "10-7" adds nothing. Numbers
                                ' outside the Integer range fail to parse and stop with a message.
                                If Not Integer.TryParse(CStr(dashbarcodes(0)), first) OrElse Not Integer.TryParse(CStr(dashbarcodes(dashbarcodes.Length - 1)), last) Then
                                    Tortenix.CoreV4.CoreFunctions.ShowMessage("Please make sure each barcode number is within the allowed range", "Format issue")
                                    Exit Sub
                                End If

                                For i As Integer = first To last
                                    ds.Tables(0).Rows.Add(i.ToString())
                                Next
                            Else
                                Dim Nbarcode As Integer
                                ' Single numbers too large for Integer fail here.
                                If Not Integer.TryParse(barcode, Nbarcode) Then
                                    Tortenix.CoreV4.CoreFunctions.ShowMessage("Please make sure each barcode number is within the allowed range", "Format issue")
                                    Exit Sub
                                End If
                                ds.Tables(0).Rows.Add(Nbarcode.ToString())
                            End If
                        Else
                            Tortenix.CoreV4.CoreFunctions.ShowMessage("Please make sure the textbox formatting is correct, there must be a number before and after each dash", "Format issue")
                            Exit Sub
                        End If
                    End If
                Next
            Else
                Tortenix.CoreV4.CoreFunctions.ShowMessage("Please use only numbers, commas and dashes", "Format issue")
                Exit Sub
            End If
        End If

        ' The filled table goes to the report as its data.
        report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ResourceBarCodeLabels", "", ds)

        Me.Reports.Add(report)
    End Sub
#End Region

    Private Sub frmPrintInstrumentBarCodeLabels_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.InitialiseFunction()
    End Sub

    Private Sub chkPrintSpecific_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintSpecific.CheckedChanged
        ' Unchecked means range mode: the start and count boxes are enabled and the specific-list
        ' controls are hidden.
        If chkPrintSpecific.Checked = False Then
            txtFirstBarCode.Enabled = True
            txtNoOfLabels.Enabled = True
            lblSpecificLabelNumbers.Visible = False
            txtSpecificLabels.Visible = False
            lblInstructions.Visible = False
        Else
            txtFirstBarCode.Enabled = False
            txtNoOfLabels.Enabled = False
            lblSpecificLabelNumbers.Visible = True
            txtSpecificLabels.Visible = True
            lblInstructions.Visible = True
        End If
    End Sub
End Class
