' Dialog that searches the current customer's support tickets. Choosing an option sets the search
' mode, and the search button runs the matching query through TortenixSupportTicket. When the
' query finds tickets, the dialog closes with OK, and the caller then reads SearchList and Search.
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Manager.DataObject
Imports Tortenix.CoreV4

Public Class frmTicketSearch
    Inherits frmBase

#Region "Enumerations"
    Public Enum SearchType
        Summary
        Detail
        TicketNumber
        CustomerNumber
    End Enum
#End Region

#Region "Variables"
    Public SearchList As New List(Of dtoSupportTicket)
    ''' <summary>
    ''' Defaults to Summary, the first enum value, until optSearchType raises ValueChanged.
    ''' </summary>
    Dim m_SearchType As SearchType
#End Region

#Region "Constructors"
    Public Sub New()
        InitializeComponent()
        Me.Icon = Tortenix.CoreV4.StyleManager.Icon()
    End Sub
#End Region

#Region "Event Handlers"
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Using PTS As New TortenixSupportTicket
            ' Detail and CustomerNumber have no case here, so SearchList keeps its earlier
            ' contents.
            Select Case m_SearchType
                Case SearchType.TicketNumber
                    Dim TicketNo As Integer
                    If Integer.TryParse(txtSearchText.Text, TicketNo) Then
                        ' Only text that parses as a whole Integer reaches this search.
                        SearchList = PTS.SearchTickets(Common.CurrentCustomer.CustomerNo, TicketNo, "", "")
                    Else
                        CoreFunctions.ShowErrorMessage("Please enter a valid Ticket Number", "Search For Ticket")
                        Exit Sub
                    End If
                Case SearchType.Summary
                    ' Passes 0 as the ticket number so the search runs on the summary text alone.
                    SearchList = PTS.SearchTickets(Common.CurrentCustomer.CustomerNo, 0, txtSearchText.Text, "")
            End Select
        End Using
        ' When no tickets are found, the dialog stays open so the user can search again.
        If SearchList.Count = 0 Then
            CoreFunctions.ShowMessage("No tickets match your search criteria", "Search")
        Else
            ' An OK result tells the caller that SearchList holds at least one ticket.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub optSearchType_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optSearchType.ValueChanged
        ' Any value other than these four leaves the previous mode unchanged.
        Select Case optSearchType.Value
            Case "N"
                m_SearchType = SearchType.TicketNumber
            Case "S"
                m_SearchType = SearchType.Summary
            Case "D"
                m_SearchType = SearchType.Detail
            Case "C"
                m_SearchType = SearchType.CustomerNumber
        End Select

    End Sub

#End Region

#Region "Properties"
    ReadOnly Property Search As SearchType
        Get
            Return m_SearchType
        End Get
    End Property

#End Region

End Class
