' Record card for editing a pay scale: its description, short description, hourly or salaried
' payment type, and a grid of dated rate points. Populate loads or creates the record and shows it
' through DisplayData, and later edits to the text boxes, option set or grid set Modified.
' UpdateData copies the controls back into the record, then ValidateData and UpdateOK pass it to
' the PayScale manager to check and save. After a save in maintenance mode, unless the record was
' deleted, the lookup list is given the record's ID and description. Toolbar commands add rate
' points dated from the effective date picker, or mark a point deleted.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class frmPayScale
    Inherits frmRecordCardBase
    Private tblPayScale As tblPayScale

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PayScale"
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DefineCommunicationAndExtractMenuItems(
            "{PayScaleDsc}",
            "Pay Scales",
            CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblPayScale")
        )

        Dim homeTab = AddRibbonTab("Home", "Home", False)
        ' Only toolbar items whose keys start with "PayScale_" are merged, and these are the keys
        ' ToolBarClick matches.
        CoreFunctions.MergeToolbarToHomeTab("PayScale_", homeTab, tbPayScale, "PayScale")
        AddHandler txtPayScaleDsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtPayScaleShortDsc.TextChanged, AddressOf FormDataChanged

        AddHandler optPaymentType.ValueChanged, AddressOf FormDataChanged

        Me.ActiveControl = txtPayScaleDsc
    End Sub

    Public Overrides Function Populate(DisplayType As formDisplayType, ID As Guid) As Guid
        CurDisplayType = DisplayType
        ' An empty ID opens a blank new record, with the description padlock set for new records.
        If ID = Guid.Empty Then
            tblPayScale = New tblPayScale
            Exists = False
            PadlockExtender1.SetEnablePadlock(txtPayScaleDsc, EnableType.OnNewRecord)
        Else
            Try
                SyncLookupView(ID)

                Using Mgr As New PayScale(CoreV4.Common.ConnectionKey)
                    tblPayScale = Mgr.GetPayScale(ID)
                End Using
                Exists = True
                PadlockExtender1.SetEnablePadlock(txtPayScaleDsc, EnableType.NotSet)
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "PayScale")
                ' Nothing converts to Guid.Empty for the caller, and no data is displayed.
                Return Nothing
            End Try
        End If

        ' If the manager returns Nothing for the ID, the form falls back to a blank new record, so
        ' a later save adds a new lookup entry.
        If tblPayScale Is Nothing Then
            tblPayScale = New tblPayScale
            Exists = False
        End If

        MyBase.RecordCardDTO = tblPayScale
        ' The returned ID is the record's own key, not the ID passed in.
        ID = tblPayScale.PayScale

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(sender As Object, e As EventArgs)
        Modified = True
    End Sub
    ''' <summary>
    ''' This checks the record as UpdateData last left it, not the current control values.
    ''' </summary>
    Public Overrides Function ValidateData() As String
        Using Mgr As New PayScale(CoreV4.Common.ConnectionKey)
            Return Mgr.ValidatePayscale(tblPayScale)
        End Using
    End Function
    Public Overrides Function UpdateOK() As Boolean
        Try
            ' Read before the save, which accepts the changes and so resets a deleted record's
            ' state.
            Dim IsDeleted As Boolean = (tblPayScale.ChangeTracker.State = ObjectState.Deleted)
            Using Mgr As New PayScale(CoreV4.Common.ConnectionKey)
                Mgr.UpdatePayScale(UpdateContext, tblPayScale)
            End Using
            If (CurDisplayType = formDisplayType.Maintenance) AndAlso Not IsDeleted Then
                Dim Entry As dtoPayScaleLookup
                If Exists Then
                    ' The entry being edited is whichever lookup item is current.
                    Entry = DirectCast(LKbm.Current, Tortenix.DataObject.dtoPayScaleLookup)
                Else
                    Entry = New dtoPayScaleLookup
                    LKView.Add(Entry)
                End If

                Entry.ID = tblPayScale.PayScale
                Entry.PayScaleDsc = tblPayScale.PayScaleDsc
                ' Moving the position away and back, then restoring it, makes the bound lookup
                ' controls show the new description while the same row stays selected.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If
            ' Modified is cleared only on success, so after a failed save the form still counts as
            ' changed.
            Modified = False
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function

    Private Sub DisplayData()
        txtPayScaleDsc.Text = tblPayScale.PayScaleDsc
        txtPayScaleShortDsc.Text = tblPayScale.PayScaleShortDsc
        ' A true IsHourlyRate maps to "H" and false maps to "S", the same two values UpdateData
        ' maps back.
        If tblPayScale.IsHourlyRate Then
            optPaymentType.Value = "H"
        Else
            optPaymentType.Value = "S"
        End If
        ' The grid binds directly to the record's point collection, so grid edits and added rates
        ' change the entity itself.
        BsPayScalePoint.DataSource = tblPayScale.tblPayScalePoints
        ' Setting the text boxes above raised FormDataChanged, so Modified is reset after loading.
        Modified = False
    End Sub

    Public Overrides Sub UpdateData()

        tblPayScale.PayScaleDsc = txtPayScaleDsc.Text
        tblPayScale.PayScaleShortDsc = txtPayScaleShortDsc.Text

        ' Any other option value leaves IsHourlyRate unchanged.
        Select Case optPaymentType.Value
            Case "H"
                tblPayScale.IsHourlyRate = True
            Case "S"
                tblPayScale.IsHourlyRate = False
        End Select
        ' This pushes pending grid cell edits into the bound points.
        dgPayScalePoints.UpdateData()

    End Sub

    Private Sub frm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        InitialiseFunction()
        dtpEffectiveDate.Value = Now
    End Sub

    Private Sub dgPayScalePoints_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgPayScalePoints.AfterCellUpdate
        Modified = True
    End Sub

    Private Sub dgPayScalePoints_AfterRowsDeleted(sender As Object, e As System.EventArgs) Handles dgPayScalePoints.AfterRowsDeleted
        Modified = True
    End Sub

    Public Overrides Function ToolBarClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            ' A new point takes the parent's key and the picker's date, then the grid rebinds to
            ' show it.
            Case "PayScale_AddRate"
                Dim Rate As New tblPayScalePoint
                Rate.PayScale = tblPayScale.PayScale
                Rate.EffectiveDate = CDate(dtpEffectiveDate.Value)
                tblPayScale.tblPayScalePoints.Add(Rate)
                dgPayScalePoints.DataBind()
                Modified = True
                Return True
            Case "PayScale_RemoveRate"
                ' When no row is active, the first row is used, so Remove on a non-empty grid
                ' always acts on a row. On an empty grid nothing happens, but the key is still
                ' reported as handled.
                If dgPayScalePoints.ActiveRow Is Nothing AndAlso (dgPayScalePoints.Rows.Count <> 0) Then
                    dgPayScalePoints.ActiveRow = dgPayScalePoints.Rows(0)
                End If
                If dgPayScalePoints.ActiveRow IsNot Nothing Then
                    Dim Rate As tblPayScalePoint = DirectCast(dgPayScalePoints.ActiveRow.ListObject, tblPayScalePoint)
                    ' The point stays in the collection, marked deleted, so the save can act on
                    ' it.
                    Rate.MarkAsDeleted()
                    dgPayScalePoints.DisplayLayout.RefreshFilters()
                    dgPayScalePoints.DataBind()
                    Modified = True
                End If
                Return True
            Case Else
                ' False is returned for any key this form does not handle.
                Return False
        End Select
    End Function

    Private Sub dgPayScalePoints_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgPayScalePoints.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click activates the row under the pointer, so popup commands such as Remove
            ' act on it. The menu still opens over parts of the grid that are not rows.
            Dim element As Infragistics.Win.UIElement = dgPayScalePoints.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))
            If element IsNot Nothing Then
                'find out what user right-clicked on and if its of type UltraGridRow then activate that row
                Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = DirectCast(element.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), Infragistics.Win.UltraWinGrid.UltraGridRow)
                If row IsNot Nothing Then row.Activate()
                'now show the popup menu
                ShowPopupMenu("PayScale_PopupMenuPayScale")
            End If
        End If
    End Sub
End Class
