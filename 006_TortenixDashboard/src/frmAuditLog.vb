' Shows audit log entries in a master grid and the selected entry's field-level details in a
' second grid below a splitter. One Display overload opens it unfiltered over yesterday and today.
' The other opens it for one record over the last ten years. Display stores the mode and record
' identity in fields that RefreshData reads to choose the query. Activating a row rebinds the
' detail grid and relabels its columns to suit the entry's type.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Imports Infragistics.Win.UltraWinGrid

Public Class frmAuditLog

#Region " Variables "
    Private Enum displayMode
        RecordCard = 0
        StandAlone = 1
    End Enum
#End Region

#Region " Sub-New "
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' The user filter starts off, so RefreshData passes no user until the box is ticked.
        chkUser.Checked = False
        cbxUser.Visible = False
        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region " Method "

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "AuditLog"
    End Sub

    ''' <summary>
    ''' Set by whichever Display overload was called, and read by RefreshData to decide whether to
    ''' restrict the query to m_RecordKey and m_RecordCardID.
    ''' </summary>
    Private m_DisplayMode As displayMode
    Private m_RecordKey As String
    Private m_RecordCardID As System.Guid

    ''' <summary>
    ''' Shows the form before setting the dates, and does not itself load any data.
    ''' </summary>
    Public Shadows Sub Display()
        MyBase.Show()
        m_DisplayMode = displayMode.StandAlone
        dtpFromDate.Value = Now.Date.AddDays(-1)
        dtpToDate.Value = Now.Date
        dgAuditEntry.Text = "Audit Log"
    End Sub
    ''' <summary>
    ''' Loads data before showing, so a record with no history never appears on screen and only the
    ''' message is seen.
    ''' </summary>
    Public Shadows Sub Display(ByVal RecordKey As String, ByVal RecordDescription As String, ByVal RecordCardID As Guid)
        m_RecordKey = RecordKey
        m_RecordCardID = RecordCardID
        m_DisplayMode = displayMode.RecordCard
        ' A ten-year window is used so that effectively all of the record's history is loaded.
        dtpFromDate.Value = Now.Date.AddYears(-10)
        dtpToDate.Value = Now.Date
        dgAuditEntry.Text = RecordDescription

        Refreshdata()

        If (BSAuditEntry.DataSource.Count = 0) Then
            CoreFunctions.ShowErrorMessage("This Record does not have any logged history", "Audit Log")
            Me.Close()
            Return
        End If

        MyBase.Show()
    End Sub

    Protected Overrides Sub RefreshData()
        ' Stays Nothing unless the user filter is ticked, so an unticked box passes no user to the
        ' query.
        Dim userID As Guid?

        If chkUser.Checked Then
            userID = cbxUser.Value
        End If

        ' Despite its name, this holds the end bound: the chosen to-date plus one day, e.g.
        ' to-date 5 May becomes 6 May, so entries made during 5 May still fall within the range.
        Dim FromDate As Date = dtpToDate.Value
        FromDate = FromDate.AddDays(1)

        Using oAudit As New AuditEntry(Tortenix.CoreV4.Common.ConnectionKey)
            If (m_DisplayMode = displayMode.RecordCard) Then

                BSAuditEntry.DataSource = oAudit.GetAuditEntries(userID, _
                                                                 m_RecordKey, _
                                                                 m_RecordCardID, _
                                                                 dtpFromDate.Value, _
                                                                 FromDate)
            Else
                ' Stand-alone mode passes an empty key and Nothing for the card ID in place of a
                ' specific record.
                BSAuditEntry.DataSource = oAudit.GetAuditEntries(userID, _
                                                                 "", _
                                                                 Nothing, _
                                                                 dtpFromDate.Value, _
                                                                 FromDate)

            End If
        End Using

        If (BSAuditEntry.DataSource.count = 0) Then
            ' This only collapses the panel; reopening it is left to row activation.
            SplitGrids.Panel2Collapsed = True
        End If

    End Sub


    Private Sub chkUser_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUser.CheckedChanged
        If chkUser.Checked Then
            cbxUser.Visible = True
        Else
            cbxUser.Visible = False
        End If
    End Sub

#End Region


    Private Sub frmAuditLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DesignMode Then Return
        ComboLookup.LookupUser(cbxUser, False)
    End Sub

    ''' <summary>
    ''' The column layout is shared by all rows, so each branch sets every caption it relies on.
    ''' </summary>
    Private Sub dgAuditEntry_AfterRowActivate(sender As System.Object, e As System.EventArgs) Handles dgAuditEntry.AfterRowActivate

        If Not dgAuditEntry.ActiveRow Is Nothing Then
            Dim AuditEntry As Tortenix.DataObject.dtoAuditEntry = Nothing
         
            ' ListObject is the bound object behind the row, assumed here to be a dtoAuditEntry.
            AuditEntry = dgAuditEntry.ActiveRow.ListObject

            BSAuditEntryDetail.DataSource = AuditEntry.dtoAuditDetailList

            ' Any type not listed here leaves the panel and captions as the previous row set them.
            Select Case AuditEntry.EntryType

                Case "V", "D" '  Audit View or Delete 
                    SplitGrids.Panel2Collapsed = True

                Case "U" ' Update 

                    dgAuditEntryDetail.Text = "Updated Fields"
                    SplitGrids.Panel2Collapsed = False

                    If Not AuditEntry.dtoAuditDetailList Is Nothing Then
                        dgAuditEntryDetail.DisplayLayout.Bands(0).Columns.Item("Narrative1").Header.Caption = "Field Name"
                        dgAuditEntryDetail.DisplayLayout.Bands(0).Columns.Item("Narrative2").Header.Caption = "Original Value"
                        dgAuditEntryDetail.DisplayLayout.Bands(0).Columns.Item("Narrative3").Header.Caption = "New Value"
                        ' Unhidden again because a Create or Action row viewed earlier may have
                        ' hidden it.
                        dgAuditEntryDetail.DisplayLayout.Bands(0).Columns.Item("Narrative3").Hidden = False

                    End If

                Case "C" ' Create

                    dgAuditEntryDetail.Text = "Created Record Details"
                    SplitGrids.Panel2Collapsed = False

                    ' Captions are only changed when a detail list exists; otherwise the previous
                    ' captions remain.
                    If Not AuditEntry.dtoAuditDetailList Is Nothing Then
                        dgAuditEntryDetail.DisplayLayout.Bands(0).Columns.Item("Narrative1").Header.Caption = "Field Name"
                        dgAuditEntryDetail.DisplayLayout.Bands(0).Columns.Item("Narrative2").Header.Caption = "Value"
                        dgAuditEntryDetail.DisplayLayout.Bands(0).Columns.Item("Narrative3").Hidden = True
                    End If

                Case "A"
                    dgAuditEntryDetail.Text = "Action Details"
                    SplitGrids.Panel2Collapsed = False

                    If Not AuditEntry.dtoAuditDetailList Is Nothing Then
                        dgAuditEntryDetail.DisplayLayout.Bands(0).Columns.Item("Narrative1").Header.Caption = "Description"
                        dgAuditEntryDetail.DisplayLayout.Bands(0).Columns.Item("Narrative2").Header.Caption = "Value"
                        dgAuditEntryDetail.DisplayLayout.Bands(0).Columns.Item("Narrative3").Hidden = True
                    End If

            End Select

        Else

            SplitGrids.Panel2Collapsed = True

        End If

    End Sub
End Class
