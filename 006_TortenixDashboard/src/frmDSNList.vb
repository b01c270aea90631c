' Fills a list view with the machine's ODBC data sources, system entries first and then user
' entries, each keyed by its DSN name. When OK is clicked, the key of the first selected row is
' recorded in SelectedDSN. The list is built once from the constructor. Any exception while
' reading either list is shown as an error message, and the rows already added stay in place.
Imports Tortenix.CoreV4

Public Class frmDSNList

    Const ODBC_LOC_IN_REGISTRY = "SOFTWARE\ODBC\"
    Const ODBC_INI_LOC_IN_REGISTRY = "SOFTWARE\ODBC\ODBC.INI\"
    Const DSN_LOC_IN_REGISTRY = "SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources\"
    Const ODBCINST_INI_LOC_IN_REGISTRY = "SOFTWARE\ODBC\ODBCINST.INI\"
    Const ODBC_DRIVERS_LOC_IN_REGISTRY = "SOFTWARE\ODBC\ODBCINST.INI\ODBC Drivers\"


    ''' <summary>
    ''' Holds the key of the chosen row, which is the DSN name; it stays Nothing unless OK is
    ''' clicked with a row selected.
    ''' </summary>
    Public SelectedDSN As String


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = CoreV4.StyleManager.Icon()
        ' Loading here fills the list before the form is shown; calling it again would add every
        ' entry a second time, since nothing clears the items first.
        GetDSNsAndDrivers()
    End Sub

    Public Sub GetDSNsAndDrivers()

        Try


            ' Get System DSN.
            Dim rgSystemDSNs() = ODBCManager.GetSystemDSNList()
            For Each SystemDSN As ODBCDSN In rgSystemDSNs
                Dim itmData As Infragistics.Win.UltraWinListView.UltraListViewItem = lvDSN.Items.Add(
                    SystemDSN.GetDSNName,
                    SystemDSN.GetDSNName
                )


                ' Sub-items 0 to 2 hold the scope, description and driver name shown beside the
                ' name.
                itmData.SubItems(0).Value = "System"
                itmData.SubItems(1).Value = SystemDSN.GetDSNDescription
                itmData.SubItems(2).Value = SystemDSN.GetDSNDriverName

            Next SystemDSN


            ' Get User DSN.
            Dim rgUserDSNs() = ODBCManager.GetUserDSNList()
            For Each UserDSN As ODBCDSN In rgUserDSNs
                Dim itmData As Infragistics.Win.UltraWinListView.UltraListViewItem = lvDSN.Items.Add(
                    UserDSN.GetDSNName,
                    UserDSN.GetDSNName
                )

                itmData.SubItems(0).Value = "User"
                itmData.SubItems(1).Value = UserDSN.GetDSNDescription
                itmData.SubItems(2).Value = UserDSN.GetDSNDriverName
            Next UserDSN


        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Show DSN's")
        End Try
    End Sub

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "DSNList" ' = #Menus#_#MenuItem#
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The count converts to True when it is nonzero, so an empty selection leaves SelectedDSN
        ' as it was; only the first selected row is read.
        If Me.lvDSN.SelectedItems.Count Then
            SelectedDSN = Me.lvDSN.SelectedItems(0).Key
        End If
    End Sub
End Class
