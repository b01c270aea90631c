' Edits one expense record, a description and a VAT code, on a record card form. Populate loads
' the entity by ID or starts a blank one, DisplayData copies it into the controls and UpdateData
' copies the controls back. UpdateOK updates the lookup list on Properties cards and then saves
' the entity through an Expense data object. The Modified flag is set by control change handlers
' and cleared after each display and each successful save.
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class frmExpense
    Inherits frmRecordCardBase
    Private tblExpense As DataObject.Models.tblExpense
#Region "FormSetUp"
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Expense"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The VAT combo is filled before the change handlers are attached, so loading its items
        ' does not mark the form modified.
        ComboLookup.LookupVatCode(cbxVatCode)

        DefineCommunicationAndExtractMenuItems("{ExpenseDsc}", "Expenses",
                                               CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblExpense"))

        AddHandler txtExpenseDsc.TextChanged, AddressOf FormDataChanged
        AddHandler cbxVatCode.ValueChanged, AddressOf FormDataChanged

        ActiveControl = txtExpenseDsc

    End Sub

    ''' <summary>
    ''' Returns the key of the entity now shown. On a load error it returns Nothing, which for a
    ''' Guid is Guid.Empty.
    ''' </summary>
    Public Overrides Function Populate(DisplayType As CoreV4.formDisplayType, ID As Guid) As Guid
        Me.txtExpenseDsc.Focus()

        CurDisplayType = DisplayType

        'Initialising a new expense
        If ID = Guid.Empty Then
            tblExpense = New DataObject.Models.tblExpense

            Exists = False
            Padlockextender1.SetEnablePadlock(txtExpenseDsc, CoreV4.EnableType.Never)
        Else
            Try
                SyncLookupView(ID)
                Using db As New Expense(CoreV4.Common.ConnectionKey)
                    tblExpense = db.GetExpense(ID)

                End Using
                Exists = True

                Padlockextender1.SetEnablePadlock(txtExpenseDsc, CoreV4.EnableType.Modify)
            Catch ex As Exception
                ShowErrorMessage(ex.Message, "expense")
                Return Nothing
            End Try
        End If

        ' A fetch that returns Nothing falls back to a blank entity, so the card then behaves as
        ' for a new record.
        If tblExpense Is Nothing Then
            tblExpense = New DataObject.Models.tblExpense
            Exists = False
        End If

        ID = tblExpense.Expense
        RecordCardDTO = tblExpense

        DisplayData()

        Return ID
    End Function

    Private Sub FormDataChanged(sender As Object, e As EventArgs)
        Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Using chk As New Expense(Tortenix.CoreV4.Common.ConnectionKey)
            Return chk.ValidateExpense(tblExpense)
        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            If CurDisplayType = CoreV4.formDisplayType.Properties AndAlso tblExpense.ChangeTracker.State <> ObjectState.Deleted Then
                Dim dtoRow As dtoExpenseLookup

                'Does the record exist in the current DataTable?
                If Exists = True Then
                    dtoRow = LKbm.Current
                Else
                    dtoRow = New dtoExpenseLookup
                    LKView.Add(dtoRow)
                End If
                dtoRow.ID = tblExpense.Expense
                dtoRow.ExpenseDsc = tblExpense.ExpenseDsc

                'Update the BindingManagers
                Dim LKpos As Integer = LKbm.Position
                ' Stepping the position forward and back, then restoring the saved value, leaves
                ' the same row current while making the binding manager move onto it again, so
                ' bound views pick up the new ID and description.
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            'Update the database
            Using da As New Expense(Tortenix.CoreV4.Common.ConnectionKey)
                da.UpdateExpense(UpdateContext, tblExpense)
            End Using

            ' Modified is cleared only after the database write returns. On any exception the
            ' method shows the message, returns False and leaves the flag set.
            Modified = False

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Private Sub DisplayData()
        txtExpenseDsc.Text = tblExpense.ExpenseDsc
        ' For a newly added entity the VAT combo keeps whatever it already shows instead of taking
        ' the entity's VATCode.
        If Not tblExpense.ChangeTracker.State = ObjectState.Added Then
            cbxVatCode.Value = tblExpense.VATCode
        End If
        ' Assigning the text above fires TextChanged, which sets Modified, so the flag is reset
        ' here.
        Modified = False
    End Sub

    Public Overrides Sub UpdateData()
        tblExpense.ExpenseDsc = txtExpenseDsc.Text
        ' The combo value must be a boxed Guid. Any other type makes DirectCast throw.
        tblExpense.VATCode = DirectCast(cbxVatCode.Value, Guid)
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

#End Region

End Class
