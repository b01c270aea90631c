' Lets the user look up addresses by postcode and pick one. Typing three or more characters, or a
' refresh, fills the grid with the matching addresses. Double-clicking a row stores that address
' in SelectedAddress and closes the form. SelectedAddress stays Nothing if no row was chosen.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4

Public Class frmPostCodeMatches

    Public Property SelectedAddress As dtoAddress

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PostCodeMatches"
    End Sub

    ''' <summary>
    ''' Setting the text raises TextChanged, so a postcode of three or more characters starts the
    ''' lookup at once.
    ''' </summary>
    Public Sub Display(PostCode As String)
        txtPostCode.Text = PostCode
    End Sub

#Region " Private Methods "

    Private Sub DoLookup()

        ' Cleared on each lookup so an earlier choice is not kept alongside new results.
        SelectedAddress = Nothing

        ' "AB1" searches, while "AB" shows the message. Since TextChanged checks length first, the
        ' message only appears through RefreshData.
        If txtPostCode.Text.Length > 2 Then

            Using oBO As New Contact(CoreV4.Common.ConnectionKey)
                m_dtoAddressList = oBO.FindAddressByPostCode(txtPostCode.Text)
            End Using

            BSAddress.DataSource = m_dtoAddressList

        Else

            CoreFunctions.ShowMessage("Please enter three or more characters in the postcode field to search for addresses.", "Postcode Matches")

        End If

    End Sub

#End Region

#Region " Private Properties "

    Private m_dtoAddressList As List(Of dtoAddress)

#End Region

#Region " Base Class Overrides "

    Protected Overrides Sub RefreshData()

        DoLookup()

    End Sub

#End Region

#Region " Grid Events "

    Private Sub dgAddresses_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgAddresses.DoubleClickRow

        ' ListObject is the dtoAddress bound to the clicked row.
        SelectedAddress = e.Row.ListObject
        Close()

    End Sub

#End Region

#Region " Other Control Events "

    Private Sub txtPostCode_TextChanged(sender As Object, e As EventArgs) Handles txtPostCode.TextChanged

        If txtPostCode.Text.Length > 2 Then
            DoLookup()
        End If

    End Sub

#End Region

End Class
