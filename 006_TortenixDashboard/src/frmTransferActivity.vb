' Moves records from one selected value to another for one of four kinds (activities, ethnic
' groups, register keys, task results), chosen by an option set. Changing the option reloads both
' combos with that kind's values. StartProcess tags the work with the current user and the
' function key from SetFunctionKey, runs the matching transfer, then resets the cursor and status
' and reports completion.
Imports Tortenix.DataObject
Public Class frmTransferActivity
    Inherits frmProcessBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "TransferRecords"
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Both combos start with activity values, matching the Case 0 branch of the option
        ' handler.
        ComboLookup.LookupActivity(cbxTransferFrom)
        ComboLookup.LookupActivity(cbxTransferTo)
        AddHandler UltraOptionSet1.ValueChanged, AddressOf UltraOptionSet1_ValueChanged

    End Sub
    Public Overrides Function StartProcess() As Boolean
        setStatusText("Updating - Please Wait...")
        Me.Cursor = Cursors.WaitCursor
        Dim sKey As New UpdateContext(CoreV4.Common.CurrenttblUser.UserID, Me.m_FunctionKey)

        ' Each case passes both combo values to that kind's transfer method; the Using block
        ' disposes the object after the call.
        Select Case UltraOptionSet1.Value
            Case 0
                'Activities
                Using oAct As New Activity(CoreV4.Common.ConnectionKey)
                    oAct.TransferActivity(sKey, cbxTransferFrom.Value, cbxTransferTo.Value)
                End Using
            Case 1
                'Ethnic Groups
                Using oEthnicGroup As New EthnicGroup(CoreV4.Common.ConnectionKey)
                    oEthnicGroup.TransferEthnicGroup(sKey, cbxTransferFrom.Value, cbxTransferTo.Value)
                End Using
            Case 2
                'Register Key
                Using oRegisterKey As New RegisterKey(CoreV4.Common.ConnectionKey)
                    oRegisterKey.TransferRegisterKey(sKey, cbxTransferFrom.Value, cbxTransferTo.Value)
                End Using
            Case 3
                'Task Result
                Using oTaskResult As New TaskResult(CoreV4.Common.ConnectionKey)
                    oTaskResult.TransferTaskResult(sKey, cbxTransferFrom.Value, cbxTransferTo.Value)
                End Using
        End Select
        ' These lines run only if the transfer returns; an exception thrown there skips the cursor
        ' reset and the completion message.
        Me.Cursor = Cursors.Default
        setStatusText("")
        CoreV4.CoreFunctions.ShowMessage("Transfer Complete", "Transfer Records")
        Return True
    End Function
    Private Sub UltraOptionSet1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Both combos are reloaded together so the from and to lists hold the same kind.
        Select Case UltraOptionSet1.Value
            Case 0
                'Activities
                ComboLookup.LookupActivity(cbxTransferFrom)
                ComboLookup.LookupActivity(cbxTransferTo)
            Case 1
                'Ethnic Groups
                ComboLookup.LookupEthnicGroup(cbxTransferFrom, False)
                ComboLookup.LookupEthnicGroup(cbxTransferTo, False)
            Case 2
                'Register Key
                ComboLookup.LookupRegisterKey(cbxTransferFrom)
                ComboLookup.LookupRegisterKey(cbxTransferTo)
            Case 3
                'Task Result
                ComboLookup.LookupTaskResult(cbxTransferFrom)
                ComboLookup.LookupTaskResult(cbxTransferTo)
        End Select
    End Sub
End Class
