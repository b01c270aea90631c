' Looks up an ethnic group by the EMS code typed into the text box. On a match, the dialog closes
' with OK and leaves the group's Guid in EthnicGroupCode. When there is no match, it shows an
' error and stays open for another try.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common

Public Class frmEMSEthnicGroupLookup
    Inherits Tortenix.CoreV4.frmBase
    ''' <summary>
    ''' Nothing means the last lookup found no match; the caller reads this after an OK result.
    ''' </summary>
    Public EthnicGroupCode As Guid?

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "EMSEthnicGroupLookup" ' = #Menus#_#MenuItem#
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        'Check entered data is acceptable.
        Using Services As New EthnicGroup(ConnectionKey)
            EthnicGroupCode = Services.GetEthnicGroupFromEMSCode(Me.txtEMSCode.Text)
        End Using

        ' Each OK click overwrites the field, so after a miss it holds Nothing again.
        If EthnicGroupCode IsNot Nothing Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            CoreFunctions.ShowErrorMessage("Code Not Found", "Lookup EMS Code")
            Exit Sub
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
