' A record card form that edits one governor disclosure document type: a description plus an
' attached Word document, kept as a byte array with its file name. Populate loads or creates the
' record and binds it to the base class. DisplayData and UpdateData copy values between the record
' and the two text boxes, and ValidateData and UpdateOK pass the record to the
' GovDisclosureDocType data object to check and save. Every other method reads the record field,
' so Populate must run first. Ribbon tools upload, download or clear the attachment, and
' RefreshRibbon shows each tool only when it applies.
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinToolbars

Public Class frmGovDisclosureDocType : Inherits frmRecordCardBase

    ''' <summary>
    ''' The record being edited, replaced by each Populate; if loading fails it keeps its earlier
    ''' value.
    ''' </summary>
    Dim tblGovDisclosureDocType As tblGovDisclosureDocType

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "GovDisclosureDocType"
    End Sub

  Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.DefineCommunicationAndExtractMenuItems("{GovDisclosureDocTypeDsc}", "Governor Disclosure Document Types", Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblGovDisclosureDocType"))

        ' Typing in either box marks the form modified, and so does setting the text from code.
        AddHandler Me.txtGovDisclosureDocTypeDsc.TextChanged, AddressOf FormDataChanged
        AddHandler Me.txtDocumentTypeName.TextChanged, AddressOf FormDataChanged

        ' RefreshRibbon and ToolBarClick test tool keys that start with the prefix passed here.
        Dim TB As RibbonTab = AddRibbonTab("Document", "Document", True)
        Tortenix.CoreV4.CoreFunctions.MergeRibbon("GovDisclosureDocType_", TB, UltraToolbarsManager1, 0)

        ActiveControl = txtGovDisclosureDocTypeDsc
    End Sub

#Region " Base Form Overloaded Properties "

    Public Overrides Function Populate(ByVal DisplayType As CoreV4.formDisplayType, ByVal ID As System.Guid) As System.Guid
        txtGovDisclosureDocTypeDsc.Focus()

        CurDisplayType = DisplayType

        ' An empty ID means a new record, so a blank object is created and the padlock is set for
        ' adding.
        If ID = Guid.Empty Then
            tblGovDisclosureDocType = New tblGovDisclosureDocType
            Exists = False
            PadlockExtender1.SetEnablePadlock(txtGovDisclosureDocTypeDsc, EnableType.Add)
        Else
            ' If loading fails, the error is shown and Exit Function returns the default
            ' Guid.Empty, without binding or displaying anything.
            Try
                SyncLookupView(ID)
                Using obj As New GovDisclosureDocType(Common.ConnectionKey)
                    tblGovDisclosureDocType = obj.GetGovDisclosureDocType(ID)
                End Using
                Exists = True

                PadlockExtender1.SetEnablePadlock(txtGovDisclosureDocTypeDsc, EnableType.Edit)

            Catch ex As Exception
                'Trap errors retrieving the record
                Tortenix.CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Governor Disclosure Document Types")
                Exit Function
            End Try
        End If

        ' If the data object returns Nothing for the ID, the form falls back to a blank new
        ' record.
        If tblGovDisclosureDocType Is Nothing Then
            tblGovDisclosureDocType = New tblGovDisclosureDocType
            Exists = False
        End If

        ' The returned ID is the record's own key, which for a new record may differ from the ID
        ' passed in.
        ID = tblGovDisclosureDocType.GovDisclosureDocType

        'Bind the object to base RecordCardDTO for builtin functionality
        MyBase.RecordCardDTO = tblGovDisclosureDocType

        'Display the data
        DisplayData()

        Return ID

    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        'Data in the form has been changed so set the modified flag to flag the object as changed
        Modified = True
    End Sub

    Public Overrides Function UpdateOK() As Boolean
        Try
            'Before updating the DB, update the LK record
            If CurDisplayType = CoreV4.formDisplayType.Edit AndAlso tblGovDisclosureDocType.ChangeTracker.State <> ObjectState.Unchanged Then
                Dim LKR As DataObject.dtoGovDisclosureDocTypeLookup
                If Exists Then
                    LKR = CType(LKbm.Current, DataObject.dtoGovDisclosureDocTypeLookup)
                Else
                    LKR = New DataObject.dtoGovDisclosureDocTypeLookup
                    LKView.Add(LKR)
                End If

                LKR.ID = tblGovDisclosureDocType.GovDisclosureDocType
                LKR.GovDisclosureDocTypeDsc = tblGovDisclosureDocType.GovDisclosureDocTypeDsc
                LKR.GovDisclosureDocTypeName = tblGovDisclosureDocType.GovDisclosureDocTypeName
                ' Stepping the position forward, back and then restoring the saved value moves
                ' LKbm off the row and onto it again. If the row is last, say 4 of 0–4, +1 may
                ' stay at 4 and -1 gives 3, so the final assignment puts it back at 4.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos
            End If

            ' Modified is cleared only after the save returns without an exception; on failure the
            ' message is shown and False is returned.
            Using obj As New GovDisclosureDocType(Common.ConnectionKey)
                obj.UpdateGovDisclosureDocType(UpdateContext, tblGovDisclosureDocType)
            End Using
            Modified = False
            Return True

        Catch ex As Exception
            'Trap and display any errors.
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Private Sub DisplayData()
        'Display the document type on the screen
        txtGovDisclosureDocTypeDsc.Text = tblGovDisclosureDocType.GovDisclosureDocTypeDsc
        txtDocumentTypeName.Text = tblGovDisclosureDocType.GovDisclosureDocTypeName

        ' Setting the text boxes above fires TextChanged and sets Modified, so it is reset here to
        ' mark the freshly loaded data unchanged.
        Modified = False
        RefreshRibbon()
    End Sub

    ''' <summary>
    ''' This function loads the document type object from the form fields
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub UpdateData()
        'Update the document type object with the current screen values in UI
        tblGovDisclosureDocType.GovDisclosureDocTypeDsc = txtGovDisclosureDocTypeDsc.Text
        tblGovDisclosureDocType.GovDisclosureDocTypeName = txtDocumentTypeName.Text

    End Sub

    ''' <summary>
    ''' The data object decides what counts as valid; the form only returns its message string.
    ''' </summary>
    Public Overrides Function ValidateData() As String
        Using obj As New GovDisclosureDocType(Common.ConnectionKey)
            Return obj.ValidateGovDisclosureDocType(tblGovDisclosureDocType)
        End Using
    End Function


#End Region


    Private Sub RefreshRibbon()
        ' Upload stays visible either way, while delete and download appear only when document
        ' bytes are present.
        If tblGovDisclosureDocType.GovDocumentTypeImage Is Nothing Then
            SetToolVisibility("GovDisclosureDocType_DeleteDocument", False)
            SetToolVisibility("GovDisclosureDocType_UploadDocument", True)
            SetToolVisibility("GovDisclosureDocType_DownloadDocument", False)
        Else
            SetToolVisibility("GovDisclosureDocType_DeleteDocument", True)
            SetToolVisibility("GovDisclosureDocType_UploadDocument", True)
            SetToolVisibility("GovDisclosureDocType_DownloadDocument", True)
        End If
    End Sub

    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "GovDisclosureDocType_DeleteDocument"
                If MsgBox("This will delete the current document. Do you want to proceed?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Both the stored name and the bytes are cleared, so RefreshRibbon then hides
                    ' delete and download.
                    tblGovDisclosureDocType.GovDisclosureDocTypeName = ""
                    tblGovDisclosureDocType.GovDocumentTypeImage = Nothing
                    txtDocumentTypeName.Text = ""
                    Modified = True
                    RefreshRibbon()
                End If
                Return True
            Case "GovDisclosureDocType_UploadDocument"
                Using op As New System.Windows.Forms.OpenFileDialog
                ' The dialog offers .docx files first and .doc files second.
                op.Filter = "Word 2007+ (*.docx)|*.docx|Word 97-2003 (*.doc)|*.doc"

                If op.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Dim doSet As Boolean = True
                    ' Confirmation is asked only when a document is already attached; declining
                    ' leaves the record unchanged.
                    If Not (tblGovDisclosureDocType.GovDocumentTypeImage Is Nothing) Then
                        If MsgBox("This will overwrite the current document. Do you want to proceed?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                            doSet = False
                        End If
                    End If
                    If doSet Then
                        ' SafeFileName is the name without its folder; download later reuses it as
                        ' the temporary file name.
                        tblGovDisclosureDocType.GovDisclosureDocTypeName = op.SafeFileName
                        txtDocumentTypeName.Text = op.SafeFileName
                        Using ofs As New System.IO.FileStream(op.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                            ' The array has an upper bound of Length - 1, so a 10-byte file gives
                            ' indexes 0 to 9, and the whole file is read in one call.
                            Dim buff(0 To ofs.Length - 1) As Byte
                            ofs.Read(buff, 0, ofs.Length)
                            ofs.Flush()
                            tblGovDisclosureDocType.GovDocumentTypeImage = buff
                        End Using
                        Modified = True
                        RefreshRibbon()
                    End If
                End If
                End Using
                Return True
            Case "GovDisclosureDocType_DownloadDocument"
                Dim fn As String
                ' The bytes go to the temp folder under the stored name, and FileMode.Create
                ' replaces any file already there. This tool is only shown when bytes exist.
                Using ms As New System.IO.MemoryStream(tblGovDisclosureDocType.GovDocumentTypeImage)
                    fn = System.IO.Path.Combine(System.IO.Path.GetTempPath, tblGovDisclosureDocType.GovDisclosureDocTypeName)
                    Using ofs As New System.IO.FileStream(fn, IO.FileMode.Create, System.IO.FileAccess.Write)
                        Dim buff(0 To ms.Length - 1) As Byte
                        ms.Read(buff, 0, ms.Length)
                        ofs.Write(buff, 0, buff.Length)
                    End Using
                End Using
                Dim wb As New System.Windows.Forms.WebBrowser
                ' Passing True opens the file in a new window instead of inside this form. The
                ' browser is released when this form closes.
                wb.Navigate(fn, True)
                ' The browser must stay alive while the document opens, so it is disposed only
                ' when this form closes.
                AddHandler Me.FormClosed, Sub() wb.Dispose()
                Me.Show()
                Return True
            ' False tells the caller this form did not handle the tool; each handled key returns
            ' True.
            Case Else
                Return False
        End Select
    End Function

    Private Sub frm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Runs when the form loads, after the constructor has merged the ribbon.
        InitialiseFunction()
    End Sub

End Class
