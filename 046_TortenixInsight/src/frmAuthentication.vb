' A form that shows a stored business name in a label and a text box and closes on Quit. Only
' DisplayKeyInformation reads the Cur fields, and loading the form runs ClearForm first.
Option Explicit On

Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class frmAuthentication

#Region "Globals"
    Private CurLicenceKey As String
    Private CurVariationLicenceID As Integer
    Private CurCustomerNo As Integer
    Private CurBusinessName As String

#End Region

#Region "Properties"

#End Region

#Region "Methods"


#End Region

#Region "Functions"
    ''' <summary>
    ''' Fills the inherited m_FunctionKey field with this form's fixed key string.
    ''' </summary>
    Protected Overloads Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "InsightAuthentication"
    End Sub

    Function ClearForm() As Integer


    End Function

    Public Sub UpdateData()

    End Sub

#End Region

#Region "Methods"
    Private Sub DisplayKeyInformation()

        ' Both controls get the same value, so the label and the text box start out matching.
        lblBusinessName.Text = CurBusinessName
        txtBusinessName.Text = CurBusinessName

    End Sub

    Private Sub btnUpdateKey_Click(sender As Object, e As EventArgs) Handles btnUpdateKey.Click

    End Sub

    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub


#End Region

#Region "Events"
#End Region

    Private Sub frmAuthentication_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ClearForm()
    End Sub
End Class
