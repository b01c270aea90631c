' Supplies dashboard lookups: communication metadata for a table name, the executing assembly, and
' the list of Word templates for a record-card function key. The template list comes from a folder
' chosen by configuration, reading its Common subfolder before its Multiple subfolder.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports System.IO

Public Class DashboardCommunicationInfo

    ''' <remarks>
    ''' 1. DataTable: Link to (Parent)
    ''' 2. LinkField: Link using this field
    ''' </remarks>

    Function GetCommunicationInfo(ByVal tblName As String) As List(Of CommunicationInfo)
        Dim lstCommunicationInfo As New List(Of CommunicationInfo)

        ' Matching is case-insensitive; any name other than tbluser returns an empty list, and a
        ' Nothing name throws at ToLower.
        Select Case tblName.ToLower
            Case "tbluser"

                lstCommunicationInfo.Add(New CommunicationInfo("tblUser", "tblContact", "UserID", Nothing, "Users", "UserName", "Position", "Email", CommunicationInfo.MenuTypeSelectionEnum.eMailAndSMS))
        End Select


        Return lstCommunicationInfo
    End Function

    Function GetAssembly() As Reflection.Assembly
        Return System.Reflection.Assembly.GetExecutingAssembly()
    End Function

    Public Function GetMultipleWordDocumentList(ByVal FunctionKey As String) As List(Of String)
        Dim oLst As New List(Of String)
        Dim strPath As String

        ' With no shared location configured, the path falls back to the machine-wide common
        ' application data folder under the product key.
        If Common.curConfiguration.SharedLocation <> "" Then
            strPath = Common.curConfiguration.SharedLocation & "\DocumentDefinitions\__RecordCards\" & FunctionKey & "\"
        Else
            strPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & Common.Product.Key & "\DocumentDefinitions\__RecordCards\" & FunctionKey & "\"
        End If

        'Process Common
        Dim di As New DirectoryInfo(strPath & "Common")
        If di.Exists Then
            Dim aryFi As FileInfo() = di.GetFiles()
            For Each fi In aryFi
                ' Names starting with ~$ are Word's temporary owner files and are skipped; the
                ' extension is lowercased so .DOCX also matches.
                If Mid(fi.Name, 1, 2) <> "~$" Then
                    Select Case fi.Extension.ToLower
                        Case ".doc", ".docx"
                            oLst.Add(fi.FullName)
                    End Select
                End If
            Next
        End If

        'Process Multiple
        di = New DirectoryInfo(strPath & "Multiple")
        If di.Exists Then
            Dim aryFi As FileInfo() = di.GetFiles()
            For Each fi In aryFi
                If Mid(fi.Name, 1, 2) <> "~$" Then
                    Select Case fi.Extension.ToLower
                        Case ".doc", ".docx"
                            oLst.Add(fi.FullName)
                    End Select

                End If
            Next
        End If

        ' Missing folders add nothing, so the result is an empty list rather than Nothing.
        Return oLst

    End Function
End Class
