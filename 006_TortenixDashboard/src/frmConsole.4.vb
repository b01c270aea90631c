' Loads and saves the current user's function log entries through FunctionLog, keeping them in the
' shared Common.FunctionLogEntries, and builds the folder path for insight documents. Save writes
' back whatever that shared list holds, so it should follow a load.
Imports System.IO

Imports Microsoft.VisualBasic
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.Insight
Imports Newtonsoft.Json.Linq
Imports Tortenix.Models
Imports Infragistics.Win.UltraWinListView
Imports Tortenix.DataProxy.DataObject

Partial Friend Class frmConsole
  Inherits Tortenix.CoreV4.frmBase

  Private Sub LoadFunctionFavourites()
    Using cFunctionLog As New FunctionLog(Common.ConnectionKey)
      ' Replaces the shared list with this user's entries instead of merging them.
      Common.FunctionLogEntries = cFunctionLog.GetFunctionLogEntries(Common.CurrenttblUser.UserID)
    End Using

  End Sub

  Private Sub SaveFunctionFavourites()
    Using cFunctionLog As New FunctionLog(Common.ConnectionKey)
      cFunctionLog.UpdateFunctionLog(Common.CurrenttblUser.UserID, Common.FunctionLogEntries)
    End Using
  End Sub

  Private Sub LoadInsightDocuments(ByVal SubFolder As String)

    Dim sPath As String = ""

    ' A non-empty shared location wins. For example, "S:\Data" with SubFolder "Docs" gives
    ' "S:\Data\Docs\". Otherwise the path falls under common application data, Tortenix and the
    ' product key.
    If Common.curConfiguration.SharedLocation <> "" Then
      sPath = Common.curConfiguration.SharedLocation & "\" & SubFolder & "\"
    Else
      sPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & Common.Product.Key & "\" & SubFolder & "\"
    End If
    Dim di As New IO.DirectoryInfo(sPath)

  End Sub

  End Class
