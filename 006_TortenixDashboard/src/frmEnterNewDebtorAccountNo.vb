Public Class frmEnterNewDebtorAccountNo
    Inherits frmSingleBase

#Region "Events"

    Public Event AccountNoEntered(tblContact As DataObject.Models.tblContact, AccountNo As String)

#End Region

#Region "Variables"

    Private m_tblContact As DataObject.Models.tblContact

#End Region

#Region "Sub forms"
#End Region

#Region " Public Mehods "

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Prospectus"
    End Sub

    ''' <summary>
    ''' display
    ''' </summary>
    ''' <param name="tblContact"></param>
    ''' <remarks></remarks>
    Public Sub Display(ByVal tblContact As DataObject.Models.tblContact)

        ' Must be set before DisplayData, which reads it; passing Nothing throws there.
        m_tblContact = tblContact

        DisplayData()

        ' Blocks until the dialog closes, so AccountNoEntered handlers must be attached before
        ' calling Display.
        Me.ShowDialog()

    End Sub

    ''' <summary>
    ''' Name:FormDataChanged
    ''' Parameters:
    ''' Returns:
    ''' Access details:Private
    ''' Description:Specifies an event handler for generation when the form data has been changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Private Sub FormDataChanged(sender As Object, e As EventArgs)

        ' Set the modified flag so that the user can be asked to save before closing.
        Modified = True

    End Sub

    ''' <summary>
    ''' Name:ClearForm
    ''' Parameters:
    ''' Returns:Boolean - Returns true if the form is cleared
    ''' Access details:Public override overrides the base class
    ''' Description: Clears all data in controls on the form and resets any class level variable that hold the data.  
    '''              The modified flag is set to false.
    ''' </summary>
    ''' <returns>Boolean - Returns true if the form is cleared</returns>

    Public Overrides Function ClearForm() As Boolean
        Dim blnReturn As Boolean = False

        'Clear the form content here
        txtAccountNo.Text = ""

        ' Reset the modified flag
        Modified = False

        blnReturn = True

        Return blnReturn

    End Function

    ''' <summary>
    ''' Name:UpdateOK
    ''' Parameters:
    ''' Returns:Boolean    Returns true if the update is completed
    ''' Access details:Private
    ''' Description:Specifies the procedure executed when the part of the forms specifically UpdateOk button is clicked.
    '''             Basically close the form
    ''' </summary>
    ''' <returns>Boolean    Returns true if the update is completed</returns>

    Public Overrides Function UpdateOK() As Boolean

        Dim blnReturn As Boolean = False

        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Modified = False

        blnReturn = True

        Return blnReturn

    End Function

#End Region

#Region " Private Mehods "

    ''' <summary>
    ''' Shows the payer's name
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisplayData()
        ' For example, "Mr", "Sam" and "Lee" show as "Mr Sam Lee"; an empty title leaves a leading
        ' space.
        lblPayerName.Text = m_tblContact.Title & " " & m_tblContact.FirstName & " " & m_tblContact.LastName

        ' Marks the form changed as soon as the name is shown, so it counts as modified even when
        ' the number is left blank.
        Me.Modified = True

    End Sub

#End Region

#Region " The Parent Menu Command Overrides "

    ''' <summary>
    ''' Implement what happens when the parent update command is run
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Public Overrides Sub UpdateData()

        ' Passes the text exactly as typed; a blank entry arrives as an empty string, so handlers
        ' must accept it.
        RaiseEvent AccountNoEntered(m_tblContact, txtAccountNo.Text)

    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Refresh me
        InitialiseFunction()

    End Sub
#End Region

End Class
