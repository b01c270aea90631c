' Edits one funding-type record on a record card form built on frmRecordCardBase. Populate either
' creates a new tblFunding or loads one through the Funding data class, hands it to the base as
' RecordCardDTO and copies its fields into the text boxes. Typing in either box marks the form
' modified. UpdateData copies the boxes back into the record, and ValidateData and UpdateOK pass
' it to the Funding class. In Edit mode, UpdateOK also writes the ID and description into the
' matching lookup list row.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Public Class frmFunding
    Inherits frmRecordCardBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Funding"
    End Sub

    ''' <summary>
    ''' The record shown on the card. Populate sets it, and DisplayData, UpdateData, ValidateData
    ''' and UpdateOK all read it, so Populate has to run before any of them.
    ''' </summary>
    Private tblFunding As Tortenix.DataObject.Models.tblFunding

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DefineCommunicationAndExtractMenuItems("{FundingDsc}", "Funding Types", Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblFunding"))

        ' Any edit to either box flags the form as modified, which tells it there are unsaved
        ' changes.
        AddHandler txtFundingDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtShortDsc.TextChanged, AddressOf FormDataChanged

        Me.ActiveControl = txtFundingDsc

        ' The finance parameters decide whether short descriptions are used. When they are off,
        ' the box and its label are hidden, but UpdateData still copies the hidden box's text
        ' back.
        Dim tblParamFin As Tortenix.DataObject.Models.tblParameterFinance = Tortenix.Dashboard.ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey)
        If tblParamFin.UseFundingShortDsc = False Then
            Me.txtShortDsc.Visible = False
            Me.lblShortDsc.Visible = False
        End If
        tblParamFin = Nothing
    End Sub

    Public Overrides Function Populate(DisplayType As CoreV4.formDisplayType, ID As Guid) As Guid

        CurDisplayType = DisplayType

        ' An empty ID means a new record, so the description stays editable. An existing record's
        ' description is padlocked.
        If ID = Guid.Empty Then
            'New
            tblFunding = New Tortenix.DataObject.Models.tblFunding
            Me.Exists = False
            Me.PadlockExtender1.SetEnablePadlock(Me.txtFundingDsc, CoreV4.EnableType.Enable)
        Else
            Try
                Me.SyncLookupView(ID)
                'Get the Funding DTO 
                Using tblData As New Funding(CoreV4.Common.ConnectionKey)
                    tblFunding = tblData.GetFunding(ID)
                End Using

                'Set the Read Only property
                Me.Exists = True
                Me.PadlockExtender1.SetEnablePadlock(Me.txtFundingDsc, CoreV4.EnableType.Disable)
            Catch ex As Exception
                Call CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Funding")
                ' On a load failure the error is shown and Nothing, which for a Guid is
                ' Guid.Empty, is returned without calling DisplayData.
                Return Nothing
            End Try
        End If

        ' If loading yields no record, the card falls back to a blank new record instead of
        ' failing.
        If tblFunding Is Nothing Then
            tblFunding = New Tortenix.DataObject.Models.tblFunding
            Me.Exists = False
        End If

        MyBase.RecordCardDTO = tblFunding
        ' The returned ID comes from the record, not from the caller's argument, so it is whatever
        ' Funding holds after loading or creation.
        ID = tblFunding.Funding
        DisplayData()

        Return ID

    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Using tblData As New Funding(CoreV4.Common.ConnectionKey)
            Return tblData.ValidateFunding(tblFunding)
        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean
        'Update the DTO and save
        Try
            ' The lookup row is only touched in Edit mode and when the record is not marked
            ' deleted. An existing record edits the current row, and a new one appends a row to
            ' LKView.
            If CurDisplayType = CoreV4.formDisplayType.Edit AndAlso Not tblFunding.ChangeTracker.State = DataObject.Models.ObjectState.Deleted Then
                Dim ActiveLKRow As DataObject.dtoFundingLookup
                If Exists Then
                    ActiveLKRow = LKbm.Current
                Else
                    ActiveLKRow = New Tortenix.DataObject.dtoFundingLookup
                    LKView.Add(ActiveLKRow)
                End If
                ActiveLKRow.ID = tblFunding.Funding
                ActiveLKRow.FundingDsc = tblFunding.FundingDsc
                ' Stepping forward and back refreshes the edited row. On the last row the forward
                ' step stays put and the back step leaves it, so the position is put back after.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position = LKbm.Position + 1
                LKbm.Position = LKbm.Position - 1
                LKbm.Position = LKpos
            End If

            Using tblData As New Funding(CoreV4.Common.ConnectionKey)
                tblData.UpdateFunding(UpdateContext, tblFunding)
            End Using

            ' Modified is cleared only after UpdateFunding succeeds. On an exception the error is
            ' shown, False is returned and the form stays modified.
            Me.Modified = False
            UpdateOK = True

        Catch ex As Exception
            Call CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Private Sub DisplayData()
        Me.txtFundingDsc.Text = tblFunding.FundingDsc
        Me.txtShortDsc.Text = tblFunding.FundingShortDsc
        ' Setting Text fires the TextChanged handlers, so the flag is reset after the boxes are
        ' filled.
        Me.Modified = False
    End Sub


    Public Overrides Sub UpdateData()
        'Update Template
        tblFunding.FundingDsc = Me.txtFundingDsc.Text
        tblFunding.FundingShortDsc = Me.txtShortDsc.Text
    End Sub

    Private Sub frmFunding_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Runs on Load, after the constructor has wired the handlers and applied the
        ' short-description setting.
        InitialiseFunction()
    End Sub
End Class
